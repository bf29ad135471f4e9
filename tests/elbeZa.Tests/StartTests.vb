Imports System.Diagnostics

' Job 1 as a user starts the program: through a copy of the mono binary named like the program.
Public Class StartTests

    ''' <summary>
    ''' Each copy is launched through the copied binary with HOME set to the test folder and
    ''' XDG_DATA_HOME removed, so its user data folder resolves under that folder, where the test
    ''' expects the log.
    ''' </summary>
    Private Function Start(ByVal host As String, ByVal home As String) As Process
        Dim psi As New ProcessStartInfo(host, """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "elbeZaIPotoFix.exe") & """")
        psi.UseShellExecute = False
        psi.WorkingDirectory = home
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables.Remove("XDG_DATA_HOME")
        Return Process.Start(psi)
    End Function

    Private Function WindowNamed(ByVal name As String) As Boolean
        ' Anchoring the pattern with ^ and $ makes xdotool match whole titles only, so "IPotoFix"
        ' cannot match a main window titled "IPotoFix - something".
        Dim psi As New ProcessStartInfo("xdotool", "search --name ""^" & name & "$""")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Any printed window id means a match; empty output means none.
            Return s.Trim() <> ""
        End Using
    End Function

    <Fact>
    Public Sub FirstCopyLogsItsStartAndASecondCopyIsRefused()
        Dim home As String = NewFolder()
        Dim host As String = Path.Combine(home, "elbeZaIPotoFix")
        Process.Start("cp", "/usr/bin/mono " & host).WaitForExit()
        File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "elbeZaIPotoFix.cfg"))
        Dim log As String = Path.Combine(home, ".local/share", "elbeZa\IPotoFix - Logs\[" & Format(Now, "yyyy-MM") & "].TXT")
        Dim first As Process = Nothing, second As Process = Nothing
        Try
            first = Start(host, home)
            Assert.True(Within(60, Function() WindowNamed("IPotoFix - .*")), "no main window")
            ' No exact "IPotoFix" window may exist yet, so the one found later can only be the
            ' second copy's message box.
            Assert.False(WindowNamed("IPotoFix"))

            second = Start(host, home)
            Assert.True(Within(60, Function() WindowNamed("IPotoFix")), "no message box")
            ' The message box keeps the second copy running.
            Assert.False(second.HasExited)

            Dim lines As String() = File.ReadAllLines(log)
            ' Single requires each start line exactly once, so the refused second copy must not
            ' log its own start.
            Assert.Single(lines, Function(l) l.Contains("Démarrage de IPotoFix 2.0.0.0 Sur .Net Framework"))
            Assert.Single(lines, Function(l) l.Contains("Machine : " & Environment.MachineName & " - Utilisateur : "))
            Assert.Single(lines, Function(l) l.EndsWith("Ce fichier 'log' = " & log))
        Finally
            ' A copy is Nothing when its start failed, and running copies are killed even after a
            ' failed assertion.
            For Each p As Process In {first, second}
                If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            Next
        End Try
    End Sub

End Class
