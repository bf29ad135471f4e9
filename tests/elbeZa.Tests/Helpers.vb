Imports System.Diagnostics
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: a scratch folder, the main window opened as Sub Main opens it, and the
' closing of the message boxes that the code under test shows.
Friend Module Helpers

    ' A new empty folder under the system's temporary folder
    Friend Function NewFolder() As String
        Dim s As String = Path.Combine(Path.GetTempPath(), "ipotofix-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(s)
        Return s
    End Function

    ' The .cfg file beside the exe: "Fic" and the update settings
    Friend Function ExeCfg() As String
        Return Path.ChangeExtension(GetType(IPotoFixFrmMain).Assembly.Location, "cfg")
    End Function

    ' The main window as Sub Main opens it, its log in a new folder, the start countdown stopped
    Friend Function OpenMainWindow() As IPotoFixFrmMain
        ' A window that a failed test left open would answer a later Application.Exit with a question
        For Each left As Form In Application.OpenForms.Cast(Of Form)().ToList()
            left.Dispose()
        Next
        modIpotoFix.sCurrentLogFile = Path.Combine(NewFolder(), "log.txt")
        Dim f As New IPotoFixFrmMain()
        f.tmStartup.Enabled = False
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' The main window reopening a configuration saved as maison.ipotofix, set first by configure
    Friend Function OpenWithSavedFile(ByVal configure As Action(Of IPotoFixConfiguration)) As IPotoFixFrmMain
        Dim sFile As String = Path.Combine(NewFolder(), "maison.ipotofix")
        Dim cfg As New IPotoFixConfiguration()
        cfg.CreateNew()
        configure(cfg)
        cfg.IOFile(sFile, True)
        File.Delete(ExeCfg())
        Call New Cfg().Write("Fic", sFile, ExeCfg())
        Return OpenMainWindow()
    End Function

    Friend Function Settings(ByVal f As IPotoFixFrmMain) As IPotoFixConfiguration
        Return CType(GetType(IPotoFixFrmMain).GetProperty("IPotoFixCurrentCfg", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f, Nothing), IPotoFixConfiguration)
    End Function

    Friend Function LogText() As String
        Return If(File.Exists(modIpotoFix.sCurrentLogFile), File.ReadAllText(modIpotoFix.sCurrentLogFile), "")
    End Function

    ' Waits up to seconds for cond; False if it never held
    Friend Function Within(ByVal seconds As Integer, ByVal cond As Func(Of Boolean)) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Return False
            Threading.Thread.Sleep(200)
        Loop
        Return True
    End Function

    Friend Sub PutFirstOnPath(ByVal folder As String)
        Environment.SetEnvironmentVariable("PATH", folder & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' The stand-ins of stubs/ first on PATH, as the start command puts them
    Friend Sub StubsOnPath()
        PutFirstOnPath(Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs")))
    End Sub

    ' Puts a program named name first on PATH that adds its arguments as a line to the file returned
    Friend Function Recorder(ByVal name As String) As String
        Dim bin As String = NewFolder()
        Dim record As String = Path.Combine(bin, "args.txt")
        File.WriteAllText(Path.Combine(bin, name), "#!/bin/sh" & vbLf & "echo ""$*"" >> '" & record & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, name)).WaitForExit()
        PutFirstOnPath(bin)
        Return record
    End Function

    ' Runs act while onTick runs every 50 ms on the UI thread, also inside the dialogs that act shows
    Private Sub WhileTicking(ByVal onTick As Action, ByVal act As Action)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub() onTick()
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
    End Sub

    ' Runs act; every message box it shows is answered with answer. Returns their texts in order.
    Friend Function Boxes(ByVal act As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)
        WhileTicking(Sub()
                         For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                             If box.GetType().Name = "MessageBoxForm" AndAlso seen.Add(box) Then
                                 texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                 box.DialogResult = answer
                             End If
                         Next
                     End Sub, act)
        Return texts
    End Function

    ' Runs act; the InputBox that it shows gets text typed in, then its OK button clicked
    Friend Sub InputBoxAnswered(ByVal text As String, ByVal act As Action)
        WhileTicking(Sub()
                         For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                             If box.Modal AndAlso box.Visible AndAlso box.AcceptButton IsNot Nothing Then
                                 box.Controls.OfType(Of TextBox)().Single().Text = text
                                 box.AcceptButton.PerformClick()
                             End If
                         Next
                     End Sub, act)
    End Sub

    ' Runs act; the first form of type T that it shows is handed to onShown, then closed
    Friend Sub WhenShown(Of T As Form)(ByVal act As Action, ByVal onShown As Action(Of T))
        Dim shown As Boolean = False
        Dim failure As Exception = Nothing
        WhileTicking(Sub()
                         Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                         If dlg Is Nothing OrElse shown Then Return
                         shown = True
                         Try
                             onShown(dlg)
                         Catch ex As Exception
                             failure = ex
                         End Try
                         dlg.Close()
                     End Sub, act)
        If failure IsNot Nothing Then Throw failure
        Assert.True(shown)
    End Sub

End Module
