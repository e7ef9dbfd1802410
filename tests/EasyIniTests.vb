''' <summary>
''' Checks EasyIni against temporary files. Each test writes ini text through Ini, then reads it
''' with EasyGetStr and EasyGetVal, changing INIAppName or INIFileName on the same instance between
''' reads. This works because every read opens the file again.
''' </summary>
Public Class EasyIniTests

    ''' <summary>
    ''' GetTempFileName creates an empty file that WriteAllText then fills. The lines are joined
    ''' with vbLf alone, which ReadAllLines still splits.
    ''' </summary>
    Private Shared Function Ini(text As String, section As String) As EasyIni.EasyIni
        Dim p As String = Path.GetTempFileName()
        File.WriteAllText(p, text)
        Return New EasyIni.EasyIni With {.INIFileName = p, .INIAppName = section}
    End Function

    <Fact>
    Public Sub ReadsOnlyTheKeysOfItsSection()
        Dim ei As EasyIni.EasyIni = Ini("[CONFIG]" & vbLf & "TITLE=config" & vbLf & "[BUTTON]" & vbLf & "TITLE=button" & vbLf & "TYPE1=-1", "CONFIG")
        Assert.Equal("config", ei.EasyGetStr("TITLE"))
        ' TYPE1 exists only under [BUTTON], so reading it with CONFIG selected falls through to ""
        ' and gives 0, not -1.
        Assert.Equal(0, ei.EasyGetVal("TYPE1"))
        ei.INIAppName = "BUTTON"
        Assert.Equal("button", ei.EasyGetStr("TITLE"))
        Assert.Equal(-1, ei.EasyGetVal("TYPE1"))
    End Sub

    <Fact>
    Public Sub NamesMatchWithoutRegardToCase()
        ' Key and value are both trimmed, so "Title = Han Lan " yields key "Title" and value "Han
        ' Lan", keeping the inner space.
        Dim ei As EasyIni.EasyIni = Ini("[Config]" & vbLf & "Title = Han Lan " & vbLf & "apver_a=12", "CONFIG")
        Assert.Equal("Han Lan", ei.EasyGetStr("TITLE"))
        Assert.Equal(12, ei.EasyGetVal("APVER_A"))
    End Sub

    <Fact>
    Public Sub MissingFileSectionOrKeyReadsAsEmptyAndZero()
        Dim ei As EasyIni.EasyIni = Ini("[CONFIG]" & vbLf & "TITLE=x", "CONFIG")
        Assert.Equal("", ei.EasyGetStr("ICON"))
        Assert.Equal(0, ei.EasyGetVal("APVER_A"))
        ei.INIAppName = "BUTTON"
        Assert.Equal("", ei.EasyGetStr("TITLE"))
        ' The ".missing" suffix names a file that does not exist, so the File.Exists check returns
        ' "" before anything is read.
        ei.INIFileName = ei.INIFileName & ".missing"
        Assert.Equal("", ei.EasyGetStr("TITLE"))
        Assert.Equal(0, ei.EasyGetVal("APVER_A"))
    End Sub

End Class
