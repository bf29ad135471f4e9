Option Explicit On

''' <summary>
''' Lit et écrit des réglages dans un fichier texte : une ligne 'clé=valeur' par clé, en UTF-8.
''' </summary>
Public Class Cfg

    ' Retourne la valeur de la clé, ou sDefaut si le fichier ou la clé n'existe pas
    Public Function Read(ByVal sKey As String, ByVal sDefaut As String, ByVal sFile As String) As String
        If Not IO.File.Exists(sFile) Then Return sDefaut
        For Each sLigne As String In IO.File.ReadAllLines(sFile, System.Text.Encoding.UTF8)
            If sLigne.StartsWith(sKey & "=") Then Return sLigne.Substring(sKey.Length + 1)
        Next
        Return sDefaut
    End Function

    ' Ecrit la clé dans le fichier (créé au besoin) en gardant les autres clés
    Public Sub Write(ByVal sKey As String, ByVal sValue As String, ByVal sFile As String)
        Dim lignes As New List(Of String)
        If IO.File.Exists(sFile) Then lignes.AddRange(IO.File.ReadAllLines(sFile, System.Text.Encoding.UTF8))
        Dim i As Integer = lignes.FindIndex(Function(s) s.StartsWith(sKey & "="))
        If i < 0 Then
            lignes.Add(sKey & "=" & sValue)
        Else
            lignes(i) = sKey & "=" & sValue
        End If
        IO.File.WriteAllLines(sFile, lignes, System.Text.Encoding.UTF8)
    End Sub

End Class
