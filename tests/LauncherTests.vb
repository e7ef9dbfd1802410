Imports System.Reflection

''' <summary>
''' Drives frmHanLan as the program does: hanlan.ini beside the executable (under dotnet test,
''' Application.StartupPath is the test host's folder), then the buttons' jobs through execFile.
''' </summary>
Public Class LauncherTests
    Implements IDisposable

    ''' <summary>
    ''' These files are written beside the executable, outside tempDir, so only Dispose removes
    ''' them.
    ''' </summary>
    Private ReadOnly appFile As New List(Of String)
    ''' <summary>
    ''' The constructor empties this shared folder so that logs left by an earlier run cannot
    ''' satisfy WaitForFile.
    ''' </summary>
    Private ReadOnly tempDir As String = Path.Combine(Path.GetTempPath(), "hanlan-tests")
    ''' <summary>
    ''' PATH is captured when the instance is built, so Dispose can undo the prefix that the notepad
    ''' test adds.
    ''' </summary>
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(tempDir)
        For Each f As String In Directory.GetFiles(tempDir)
            File.Delete(f)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As String In appFile
            File.Delete(f)
        Next
        ' PATH is restored and MONO_HELP_VIEWER cleared so that the stub notepad and viewer do not
        ' reach later tests.
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
    End Sub

    ' Writes a file beside the executable, to be deleted after the test.
    Private Function WriteAppFile(name As String, text As String) As String
        Dim p As String = Path.Combine(Application.StartupPath, name)
        File.WriteAllText(p, text)
        appFile.Add(p)
        Return p
    End Function

    ' Writes an executable shell script.
    Private Shared Sub WriteScript(p As String, body As String)
        File.WriteAllText(p, "#!/bin/sh" & vbLf & body & vbLf)
        ' WaitForExit makes sure the script is executable before any test tries to start it.
        Process.Start("chmod", "+x """ & p & """").WaitForExit()
    End Sub

    ' Shows the launcher with the given [BUTTON] lines.
    Private Function Launch(buttons As String) As frmHanLan
        ' The version test expects "1, 2. 3", which comes from APVER_A..C = 1, 2, 3. The file is
        ' written before the form is created, so the form finds it when it reads its settings.
        WriteAppFile("hanlan.ini", "[CONFIG]" & vbLf & "TITLE=Test Launcher" & vbLf & "ICON=hanlan.ico" & vbLf &
                     "BACKGROUND=background.png" & vbLf & "APVER_A=1" & vbLf & "APVER_B=2" & vbLf & "APVER_C=3" & vbLf &
                     "[BUTTON]" & vbLf & buttons & vbLf)
        Dim frm As New frmHanLan
        frm.Show()
        Return frm
    End Function

    ' Runs act; the first modal dialog that it opens is closed by a timer and returned with its text.
    Private Shared Function CloseDialog(act As Action, ByRef text As String) As Form
        Dim found As Form = Nothing
        Dim msg As String = Nothing
        ' This timer ticks through the message loop that a modal dialog runs, so it fires while
        ' act is still blocked inside ShowDialog.
        Using tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick, Sub()
                                     For Each f As Form In Application.OpenForms
                                         ' Checking found Is Nothing keeps only the first modal
                                         ' form, so later ticks do nothing.
                                         If f.Modal AndAlso found Is Nothing Then
                                             found = f
                                             ' A form with a non-public msgbox_text field has its
                                             ' message read from that field. Any other form gives
                                             ' its caption.
                                             Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                             msg = If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
                                             f.Close()
                                             Exit For
                                         End If
                                     Next
                                 End Sub
            tmr.Start()
            ' If act opens no modal form, it just returns, the timer is disposed and found stays
            ' Nothing.
            act()
        End Using
        text = msg
        Return found
    End Function

    Private Shared Function WaitForFile(p As String) As String
        Dim until As Date = Date.Now.AddSeconds(15)
        ' AndAlso binds tighter than OrElse, so the loop stops once the file has content or 15 s
        ' have passed. Checking for content matters because the shell redirect creates the file
        ' before echo writes to it.
        Do Until File.Exists(p) AndAlso New FileInfo(p).Length > 0 OrElse Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
        ' Trim drops echo's trailing newline. If the wait timed out with no file, ReadAllText
        ' throws and the test fails.
        Return File.ReadAllText(p).Trim()
    End Function

    <Fact>
    Public Sub StartShowsTitleAndTheButtonsThatIniSets()
        ' TYPE2 and TYPE5 are -1, so only buttons 1, 3 and 4 should be visible, each with its NAME
        ' text.
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "NAME1=Readme" & vbLf & "FILE1=readme.txt" & vbLf &
                                      "TYPE2=-1" & vbLf & "NAME2=Hidden" & vbLf & "TYPE3=1" & vbLf & "NAME3=Version" & vbLf &
                                      "TYPE4=2" & vbLf & "NAME4=Quit" & vbLf & "TYPE5=-1")
        Assert.Equal("Test Launcher", frm.Text)
        Assert.NotNull(frm.BackgroundImage)
        Dim shown As New List(Of String)
        For n As Integer = 1 To 5
            Dim btn As Control = frm.Controls("btnCmd" & n)
            If btn.Visible Then shown.Add(n & ":" & btn.Text)
        Next
        Assert.Equal({"1:Readme", "3:Version", "4:Quit"}, shown)
        frm.Close()
    End Sub

    <Fact>
    Public Sub VersionButtonShowsTitleAndVersion()
        Dim frm As frmHanLan = Launch("TYPE1=1")
        Dim msg As String = Nothing
        Assert.NotNull(CloseDialog(Sub() frm.execFile(1), msg))
        ' The expected text is the title, a line break, then the three version numbers in their
        ' fixed layout.
        Assert.Equal("Test Launcher" & vbNewLine & "Version  1, 2. 3", msg)
        Assert.False(frm.IsDisposed)
        frm.Close()
    End Sub

    <Fact>
    Public Sub QuitButtonClosesTheLauncher()
        Dim frm As frmHanLan = Launch("TYPE1=2")
        ' No dialog opens, so the form is expected to be disposed as soon as execFile returns.
        frm.execFile(1)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub ExeButtonStartsTheProgramAndCloses()
        Dim marker As String = Path.Combine(tempDir, "exe.log")
        ' The "exe" is a shell script. It writes the marker on its own time, so the assertion
        ' waits for the file.
        WriteScript(WriteAppFile("tool.exe", ""), "echo started > """ & marker & """")
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=tool.exe")
        frm.execFile(1)
        Assert.True(frm.IsDisposed)
        Assert.Equal("started", WaitForFile(marker))
    End Sub

    <Fact>
    Public Sub TxtButtonWaitsForNotepadOnTheFile()
        Dim txt As String = WriteAppFile("readme.txt", "text")
        ' The stub sleeps one second before writing its argument. The log can therefore be read
        ' right after execFile only if execFile waited for it to exit.
        WriteScript(Path.Combine(tempDir, "notepad"), "sleep 1; printf '%s' ""$1"" > """ & tempDir & "/notepad.log""")
        ' Putting tempDir first in PATH makes "notepad" resolve to the stub.
        Environment.SetEnvironmentVariable("PATH", tempDir & ":" & oldPath)
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=readme.txt")
        frm.execFile(1)
        ' Backslashes are changed to "/" so that a path built with Windows separators still
        ' matches.
        Assert.Equal(txt, File.ReadAllText(Path.Combine(tempDir, "notepad.log")).Replace("\", "/"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ChmButtonStartsTheHelpViewerOnTheFile()
        Dim chm As String = WriteAppFile("help.chm", "")
        Dim viewer As String = Path.Combine(tempDir, "viewer")
        WriteScript(viewer, "echo ""$1"" > """ & tempDir & "/viewer.log""")
        ' The test points the help viewer at the stub script through this variable.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=help.chm")
        frm.execFile(1)
        Assert.Equal(chm, WaitForFile(Path.Combine(tempDir, "viewer.log")).Replace("\", "/"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub HtmButtonShowsFrmHTMLModally()
        WriteAppFile("page.htm", "<html><body>page</body></html>")
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=page.htm")
        Dim text As String = Nothing
        ' frmHTML is shown modally, so CloseDialog's timer closes it and returns it.
        Assert.IsType(Of frmHTML)(CloseDialog(Sub() frm.execFile(1), text))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MissingFileShowsTheErrorMessage()
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=missing.exe")
        Dim msg As String = Nothing
        CloseDialog(Sub() frm.execFile(1), msg)
        ' The message must begin with this fixed first line followed by a line break, and the
        ' launcher stays open.
        Assert.StartsWith("異常が発生しました" & vbNewLine, msg)
        Assert.False(frm.IsDisposed)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OtherExtensionDoesNothing()
        WriteAppFile("notes.doc", "")
        Dim frm As frmHanLan = Launch("TYPE1=0" & vbLf & "FILE1=notes.doc")
        Dim msg As String = Nothing
        ' A .doc file starts nothing and opens no dialog, so CloseDialog returns Nothing and the
        ' form stays open.
        Assert.Null(CloseDialog(Sub() frm.execFile(1), msg))
        Assert.False(frm.IsDisposed)
        frm.Close()
    End Sub

End Class
