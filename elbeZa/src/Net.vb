Option Explicit On

''' <summary>
''' Outils réseau : test d'accès à un site web et téléchargement HTTP.
''' </summary>
Public Class Net

    ' Vrai si une requête HTTP vers "http://" & sSite (un hôte, ou hôte:port) reçoit une réponse
    Public Function IsAccessibleWebSite(ByVal sSite As String) As Boolean
        Try
            System.Net.WebRequest.Create("http://" & sSite).GetResponse().Close()
            Return True
        Catch ex As System.Net.WebException
            ' Une réponse d'erreur du serveur (404 ...) est une réponse
            Return ex.Response IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    ' Télécharge sUrl dans sFile ; retourne "" si c'est fait, sinon le message de l'erreur
    Public Function Dwnl_FileByHttp(ByVal sUrl As String, ByVal sFile As String) As String
        Try
            Using wc As New System.Net.WebClient()
                wc.DownloadFile(sUrl, sFile)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
