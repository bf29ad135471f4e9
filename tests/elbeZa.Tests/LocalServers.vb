Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

' The servers that publishing reaches, on 127.0.0.1: FTP (login moi, password secret) and HTTP on
' one folder that also holds an IP check page, and an SMTP sink on port 25 (SmtpMail takes no port).
Public Class LocalServers
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so the folder and both ports already
    ''' exist when New starts the servers.
    ''' </summary>
    Public ReadOnly Root As String = NewFolder()
    Public ReadOnly FtpPort As Integer = FreePort()
    Public ReadOnly HttpPort As Integer = FreePort()
    Private ReadOnly _Mail As New Text.StringBuilder()
    Private ReadOnly _Servers As New List(Of Process)

    Public Sub New()
        ' The page puts the IP right after "Address: ", the text that CheckIPHtmlBefore defaults
        ' to.
        File.WriteAllText(Path.Combine(Root, "checkip.html"), "<html><body>Current IP Address: 203.0.113.9</body></html>")
        Start("-m pyftpdlib -i 127.0.0.1 -p " & FtpPort & " -w -d " & Root & " -u moi -P secret", FtpPort)
        Start("-m http.server " & HttpPort & " --bind 127.0.0.1 --directory " & Root, HttpPort)
        ' -u unbuffers the Python output, so each mail that smtpd's DebuggingServer prints reaches
        ' OutputDataReceived as it arrives.
        Start("-u -m smtpd -n -c DebuggingServer 127.0.0.1:25", 25)
    End Sub

    ''' <summary>
    ''' Listening on port 0 lets the system pick a free port; the listener is stopped so a server
    ''' process can bind that number.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    Public Function Url(ByVal name As String) As String
        Return "http://127.0.0.1:" & HttpPort & "/" & name
    End Function

    ' What the SMTP sink printed of the mails it received, encoded headers decoded
    Public Function Mail() As String
        SyncLock _Mail
            ' Each =?utf-8?B?...?= header part is replaced by its Base64-decoded UTF-8 text; for
            ' example "=?utf-8?B?w6k=?=" becomes "é", so tests can search for accented text.
            Return Regex.Replace(_Mail.ToString(), "=\?utf-8\?B\?([^?]*)\?=", Function(m) Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(1).Value)), RegexOptions.IgnoreCase)
        End SyncLock
    End Function

    Private Sub Start(ByVal args As String, ByVal port As Integer)
        Dim p As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        _Servers.Add(p)
        ' All three servers write into one buffer, and the handlers run on other threads, hence
        ' the lock shared with Mail.
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             SyncLock _Mail
                                                 _Mail.AppendLine(e.Data)
                                             End SyncLock
                                         End Sub
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        ' Start returns only once the port accepts a TCP connection, and fails with the command
        ' line as its message after 10 seconds.
        Assert.True(Within(10, Function()
                                   Try
                                       Using c As New TcpClient("127.0.0.1", port)
                                       End Using
                                       Return True
                                   Catch
                                       Return False
                                   End Try
                               End Function), args)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In _Servers
            ' Only processes still running are killed.
            If Not p.HasExited Then p.Kill()
        Next
    End Sub

End Class
