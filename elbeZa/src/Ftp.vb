Option Explicit On

''' <summary>
''' Envoi d'un fichier sur un serveur FTP.
''' </summary>
Public Class Ftp

    ' Envoie sLocalDir & sFileName sur sServer dans le dossier sRemoteDir, sous le nom sFileName.
    ' Retourne False en cas d'échec.
    Public Function Send(ByVal sServer As String, ByVal sLogin As String, ByVal sPassword As String, _
                         ByVal sFileName As String, ByVal sLocalDir As String, ByVal sRemoteDir As String) As Boolean
        Try
            Dim sDir As String = sRemoteDir.Trim("/"c)
            If sDir <> "" Then sDir &= "/"
            Dim req As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create("ftp://" & sServer & "/" & sDir & sFileName), System.Net.FtpWebRequest)
            req.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            req.Credentials = New System.Net.NetworkCredential(sLogin, sPassword)
            Dim data As Byte() = IO.File.ReadAllBytes(sLocalDir & sFileName)
            Using s As IO.Stream = req.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
            req.GetResponse().Close()
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
