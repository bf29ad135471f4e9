Imports System.Drawing

' The setting set that the property grid edits and .ipotofix files keep (jobs 2 to 4).
Public Class ConfigurationTests

    <Fact>
    Public Sub SavedFileReadsBackEverySetting()
        Dim sFile As String = Path.Combine(NewFolder(), "maison.ipotofix")
        Dim saved As New IPotoFixConfiguration()
        saved.CreateNew()
        For Each p In GetType(IPotoFixConfiguration).GetProperties()
            ' Each String property gets its own name plus an accented letter, so a value read
            ' under the wrong key or damaged by encoding fails the comparison below; TestFrq is
            ' set apart because its setter refuses values outside 5 to 3600.
            If p.PropertyType Is GetType(String) AndAlso p.Name <> "TestFrq" Then p.SetValue(saved, p.Name & " = é", Nothing)
        Next
        saved.TestFrq = "30"
        saved.BgColor = Color.FromArgb(255, 0, 128)
        saved.FontName = New Font(FontFamily.GenericSerif, 12)
        saved.Minimize = True
        saved.CheckIPOnLine = True
        ' IOFile saves when its second argument is True and loads when it is False; it returns
        ' True on success.
        Assert.True(saved.IOFile(sFile, True))

        Dim loaded As New IPotoFixConfiguration()
        Assert.True(loaded.IOFile(sFile, False))
        For Each p In GetType(IPotoFixConfiguration).GetProperties()
            ' Only String and Boolean properties are compared directly; the color is compared
            ' below by its ARGB value and the font by its name.
            If p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Boolean) Then
                Assert.Equal(p.GetValue(saved, Nothing), p.GetValue(loaded, Nothing))
            End If
        Next
        Assert.Equal(Color.FromArgb(255, 0, 128).ToArgb(), loaded.BgColor.ToArgb())
        Assert.Equal(saved.FontName.Name, loaded.FontName.Name)
        ' Loading records the file name and leaves the configuration unmodified.
        Assert.Equal(sFile, loaded.sCurrentFileName)
        Assert.False(loaded._IsDirty)
    End Sub

    <Fact>
    Public Sub NewConfigurationHasItsStartingValuesAndKeepsNoColorNorFont()
        Dim cfg As New IPotoFixConfiguration()
        ' Setting a value before CreateNew shows that CreateNew overwrites it with the starting
        ' value.
        cfg.Opened1Text = "x"
        cfg.CreateNew()
        Assert.Equal("ENTREZ", cfg.Opened1Text)
        Assert.Equal("ipotofix.htm", cfg.WebPageName)
        Assert.Equal("www.yahoo.com", cfg.TestUrl)
        Assert.Equal("1000", cfg.TestFrq)
        Assert.Equal("/", cfg.FTPDir)
        Assert.Equal("", cfg.FTPServer)
        Assert.Equal("Action personnalisée 1", cfg.App1Name)
        Assert.Equal("Address: ", cfg.CheckIPHtmlBefore)
        Assert.False(cfg.CheckIPOnLine)
        Assert.Equal("", cfg.sCurrentFileName)
        Assert.False(cfg._IsDirty)

        Dim sFile As String = Path.Combine(NewFolder(), "neuf.ipotofix")
        cfg.IOFile(sFile, True)
        Dim loaded As New IPotoFixConfiguration()
        loaded.IOFile(sFile, False)
        ' A new configuration saves no color and no font, so loading it back yields an empty Color
        ' and a null font.
        Assert.True(loaded.BgColor.IsEmpty)
        Assert.Null(loaded.FontName)
    End Sub

    <Fact>
    Public Sub FileWithoutKeysLoadsTheDefaults()
        Dim sFile As String = Path.Combine(NewFolder(), "vide.ipotofix")
        ' An empty file holds no keys, so every read falls back to its default value.
        File.WriteAllText(sFile, "")
        Dim cfg As New IPotoFixConfiguration()
        cfg.IOFile(sFile, False)
        Assert.Equal("www.yahoo.com", cfg.TestUrl)
        Assert.Equal("1000", cfg.TestFrq)
        Assert.Equal("/", cfg.FTPDir2)
        Assert.Equal("http://checkip.dyndns.org", cfg.CheckIPServeur)
        Assert.False(cfg.Minimize)
    End Sub

    <Fact>
    Public Sub EmptyFileNameNeitherSavesNorLoads()
        Dim cfg As New IPotoFixConfiguration()
        cfg.CreateNew()
        cfg.ClosedText = "modifié"
        ' With an empty file name IOFile returns False and saves nothing, so the dirty flag set by
        ' the change above stays True.
        Assert.False(cfg.IOFile("", True))
        Assert.True(cfg._IsDirty)
    End Sub

End Class
