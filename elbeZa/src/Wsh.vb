Option Explicit On

''' <summary>
''' Création de raccourcis par l'objet 'WScript.Shell' de Windows.
''' </summary>
Public Class Wsh

    ' Crée ou remplace le raccourci sLink ; retourne False en cas d'échec
    Public Function CrShortcut(ByVal sLink As String, ByVal sTarget As String, ByVal sArguments As String, _
                               ByVal sWorkingDir As String, ByVal sIconLocation As String, ByVal sDescription As String) As Boolean
        Try
            Dim oShortcut As Object = CreateObject("WScript.Shell").CreateShortcut(sLink)
            oShortcut.TargetPath = sTarget
            oShortcut.Arguments = sArguments
            oShortcut.WorkingDirectory = sWorkingDir
            oShortcut.IconLocation = sIconLocation
            oShortcut.Description = sDescription
            oShortcut.Save()
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
