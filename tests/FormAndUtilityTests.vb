' The program's own forms and modules, run in the test process.
Public Class FormAndUtilityTests

    ''' <summary>
    ''' Returns a new, empty temp folder ending in a slash, because the code under test joins
    ''' gvsLocalPath to bare file names by plain concatenation, as the reads below do.
    ''' </summary>
    Private Shared Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(NewFolder)
    End Function

    <Fact>
    Public Sub Setup_OkStoresTheFieldsAndRewritesTheFile_ThatReadIniFileReadsBack_AndCancelChangesNothing()
        ' Each test points gvsLocalPath at its own new folder, so the settings file and logs start
        ' absent and nothing carries over from another test.
        gvsLocalPath = NewFolder()
        ' Seeds the globals that the form shows on opening; the two asserts after Show prove the
        ' fields come from these values and not from a file.
        gvlListenPort = 1450 : gvsHost = "old.example" : gvlMailport = 587 : gvtSSL = False
        Dim f As New frmSetup
        f.Show()
        Assert.Equal("1450", f.txtListenPort.Text)
        Assert.Equal("old.example", f.txtHost.Text)
        f.txtListenPort.Text = "2600" : f.txtHost.Text = "smtp.example.org" : f.txtMailPort.Text = "2525"
        f.ChkSSL.Checked = True : f.txtUserName.Text = "relay" : f.txtPassword.Text = "pass:word"
        f.txtSender.Text = "from@example.org" : f.txtReceipient.Text = "to@example.org" : f.txtDefaultSubject.Text = "Hello"
        ' PerformClick runs the OK handler as a user click would; the globals must now hold the
        ' new values and the settings file must be rewritten without the password in plain text.
        f.btnOk.PerformClick()
        Dim stored = File.ReadAllText(gvsLocalPath & "GARRETRASend.dat")
        Assert.DoesNotContain("pass:word", stored)

        ' Zeroes every global, so each value checked below can only have come from ReadIniFile
        ' parsing the file just written, e.g. the listen port going from 0 back to 2600.
        gvlListenPort = 0 : gvsHost = "" : gvlMailport = 0 : gvtSSL = False : gvsUsername = "" : gvsPassword = ""
        gvsSender = "" : gvsSendAddress = "" : gvsDefaultSubject = ""
        Assert.True(ReadIniFile())
        ' All nine settings are compared as one array of strings, with SSL as its CStr text
        ' "True".
        Assert.Equal({"2600", "smtp.example.org", "2525", "True", "relay", "pass:word", "from@example.org", "to@example.org", "Hello"},
                     {CStr(gvlListenPort), gvsHost, CStr(gvlMailport), CStr(gvtSSL), gvsUsername, gvsPassword, gvsSender, gvsSendAddress, gvsDefaultSubject})

        ' A second form over the saved settings; Cancel must leave both the global host and the
        ' file's exact text as they were.
        f = New frmSetup
        f.Show()
        f.txtHost.Text = "changed.example.org"
        f.btnCancel.PerformClick()
        Assert.Equal("smtp.example.org", gvsHost)
        Assert.Equal(stored, File.ReadAllText(gvsLocalPath & "GARRETRASend.dat"))
    End Sub

    <Fact>
    Public Sub ReadIniFile_KeepsColonsAfterTheFirst_AndOnlyTheExactTextTrueTurnsSslOn()
        gvsLocalPath = NewFolder()
        ' The host line has a second colon, and everything after the first colon must be kept,
        ' giving "host:25".
        File.WriteAllText(gvsLocalPath & "GARRETRASend.dat", "CONFIGURATION" & vbCrLf & "Mail Client:host:25" & vbCrLf & "SSL:true" & vbCrLf)
        ' SSL starts True, so the False assert proves that "SSL:true" in lowercase turns it off
        ' rather than leaving it alone.
        gvtSSL = True
        Assert.True(ReadIniFile())
        Assert.Equal("host:25", gvsHost)
        Assert.False(gvtSSL)
        File.WriteAllText(gvsLocalPath & "GARRETRASend.dat", "SSL:True" & vbCrLf)
        ReadIniFile()
        Assert.True(gvtSSL)
    End Sub

    <Fact>
    Public Sub Logs_At2048000BytesOrMore_AreCopiedToADatedNameAndStartedAfresh_AndAnUnwritableErrorLogIsLeft()
        gvsLocalPath = NewFolder()
        ' New Byte(2047998) has 2047999 elements, one under 2048000, so the first event doesn't
        ' roll the log over; the line it appends takes the file to the threshold, so the second
        ' call does.
        File.WriteAllBytes(gvsLocalPath & "Eventlog.txt", New Byte(2047998) {})
        LogEvent("below")
        Assert.Single(Directory.GetFiles(gvsLocalPath, "Eventlog*"))
        LogEvent("at or above")
        Assert.Equal(2, Directory.GetFiles(gvsLocalPath, "Eventlog*").Length)
        Dim fresh = File.ReadAllText(gvsLocalPath & "Eventlog.txt")
        ' The new log opens with its header banner, and the event that triggered the roll-over is
        ' written after it, not into the old file.
        Assert.StartsWith("             C O N T O S O", fresh)
        Assert.EndsWith("at or above" & vbCrLf, fresh)

        ' New Byte(2047999) is exactly 2048000 bytes, already at the threshold, so a single error
        ' rolls this log over.
        File.WriteAllBytes(gvsLocalPath & "Errorlog.txt", New Byte(2047999) {})
        LogError("rolled")
        Assert.Equal(2, Directory.GetFiles(gvsLocalPath, "Errorlog*").Length)
        Assert.Contains("GARRETRA Send Mail Error Logfile", File.ReadAllText(gvsLocalPath & "Errorlog.txt"))

        ' An error log that cannot be written ends the call; it must not log its own failure over and over.
        gvsLocalPath = NewFolder()
        ' A directory with the log's name makes any write to that path fail; the test passes only
        ' if LogError returns instead of throwing or looping.
        Directory.CreateDirectory(gvsLocalPath & "Errorlog.txt")
        LogError("not written")
    End Sub

    <Fact>
    Public Sub About_ShowsThePortAndVersion_AndEscClosesIt()
        gvlListenPort = 4321
        Dim f As New frmAbout
        Dim timedOut = False
        ' Closes the dialog after 20 seconds if the key never arrives, so ShowDialog can't block
        ' the run; timedOut then tells that case from a real Escape.
        Dim guard As New Timer With {.Interval = 20000}
        AddHandler guard.Tick, Sub()
                                   timedOut = True
                                   f.Close()
                               End Sub
        guard.Start()
        ' Started before ShowDialog because ShowDialog blocks until the form closes; xdotool waits
        ' for a window with exactly this title, then sends Escape a second later.
        Process.Start("xdotool", "search --sync --name ""^GARRETRA Send Mail Information$"" sleep 1 key Escape")
        f.ShowDialog()
        guard.Stop()
        Assert.False(timedOut)
        Assert.Equal("TCP/IP Port: 4321", f.lblPort.Text)
        Assert.Equal(gcVersionInfo, f.lblVersion.Text)
        Assert.Contains("default subject will be used", f.txtDescription.Text)
    End Sub
End Class
