''' <summary>Jobs of the main window itself: start, Setup, Exit and the date label.</summary>
Public Class StartTests
    Inherits DeviceTest

    <Fact>
    Public Sub StartOnlineWithTransferLinks()
        ' Settings are written before Start; with a connection string and RFCOMMS=YES, the label
        ' ends in " ** online **" and the transfer controls are enabled.
        Ini("DBConnStr=Data Source=127.0.0.1,1433;Initial Catalog=maqs", "RFCOMMS=YES")
        Start()
        Assert.EndsWith(" ** online **", Control(Of Label)(Main, "lblDummy").Text)
        Assert.StartsWith("MaQS.Net v5.0.0.", Control(Of Label)(Main, "lblDummy").Text)
        Assert.True(Control(Of Button)(Main, "lbPatientAlloc").Enabled)
        Assert.True(Control(Of Button)(Main, "btnPreAllocate").Enabled)
        Assert.True(Control(Of LinkLabel)(Main, "lbXfer").Visible)
        Assert.True(Control(Of Button)(Main, "lbReceiveFiles").Enabled)
        Assert.StartsWith("IP:", Control(Of Label)(Main, "lblIPAddr").Text)
        Assert.Equal(Now.ToString("dd/MM/yyyy"), Control(Of LinkLabel)(Main, "lbDateTime").Text)
    End Sub

    <Fact>
    Public Sub StartOfflineWithoutTransferLinks()
        ' A blank connection string and RFCOMMS=NO give the offline screen, and a blank UNIT ID is
        ' filled in during Start.
        Ini("DBConnStr=", "RFCOMMS=NO", "UNIT ID=")
        Start()
        Assert.DoesNotContain("online", Control(Of Label)(Main, "lblDummy").Text)
        Assert.False(Control(Of Button)(Main, "lbPatientAlloc").Enabled)
        Assert.False(Control(Of LinkLabel)(Main, "lbXfer2").Visible)
        Assert.False(Control(Of Button)(Main, "lbReceiveFiles").Enabled)
        ' A blank UNIT ID is filled from the device id.
        Assert.Equal(OpenNETCF.WindowsCE.DeviceManagement.GetDeviceID().Substring(0, 5), IniValue("UNIT ID"))
    End Sub

    <Fact>
    Public Sub StartEndsWithoutTheSettingsFile()
        ' Without PDS.INI, Start shows one message, which is dismissed with OK, then leaves PDSIni
        ' as Nothing and the main window hidden.
        File.Delete(AppDir & "PDS.INI")
        Start(Answer("OK"))
        Assert.StartsWith("Could not find MaQs.NET data directory!", Messages.Single())
        Assert.Null(maqs5.PDSIni)
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub StartEndsWhileAnotherCopyRuns()
        ' A second copy of the program runs in its own mono process.
        Dim other = Process.Start("mono", """" & GetType(maqs5.frmMain0).Assembly.Location & """")
        Try
            ' The other copy holds its single-instance lock once it is loaded.
            While Not File.ReadAllText("/proc/locks").Contains(" " & other.Id & " ")
                ' Polls every 100 ms until /proc/locks lists a lock held by that process id, so
                ' Start below meets a lock that is already taken.
                Threading.Thread.Sleep(100)
            End While
            Start()
            ' Start ends before oPDA is set and never shows the main window.
            Assert.Null(maqs5.oPDA)
            Assert.False(Main.Visible)
        Finally
            ' Kill is in Finally so the other copy does not outlive a failed assertion.
            other.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SetupNeedsThePasswordAndRewritesTheSettings()
        Start()
        ' With a wrong password, nothing is written: UNIT ID stays PDA01.
        Press("lbSetup", Enter("frmInputBox", "wrong"), Answer("OK"))
        Assert.Contains("Password incorrect!", Messages)
        Assert.Equal("PDA01", IniValue("UNIT ID"))
        ' Password 1234 opens frmSetup; the two text boxes are changed before OK.
        Press("lbSetup", Enter("frmInputBox", "1234"),
              Act("frmSetup", Sub(f)
                                  Control(Of TextBox)(f, "txtUnitID").Text = "PDA77"
                                  Control(Of TextBox)(f, "txtFTPPort").Text = "2200"
                                  Click(f, "cmdOK")
                              End Sub))
        Assert.Equal("PDA77", IniValue("UNIT ID"))
        Assert.Equal("2200", IniValue("FTP PORT"))
        ' OK updates both the file and the in-memory slSetup list.
        Assert.Equal("PDA77", maqs5.PDSIni.slSetup("UNIT ID"))
    End Sub

    <Fact>
    Public Sub ExitNeedsThePassword()
        Start()
        ' Exit asks for confirmation first (Yes) and then for the password; a wrong one keeps the
        ' window open.
        Press("Button21", Answer("Yes"), Enter("frmInputBox", "wrong"), Answer("OK"))
        Assert.Contains("Password incorrect!", Messages)
        Assert.True(Main.Visible)
        Press("Button21", Answer("Yes"), Enter("frmInputBox", "1234"))
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub DateLabelStartsTheControlPanel()
        ' The log is deleted first so the wait below cannot succeed on an old file.
        File.Delete("/windows/ctlpnl.log")
        Start()
        Press("lbDateTime")
        ' Waits up to 50 × 100 ms = 5 s, since the control panel writes its log from outside the
        ' test.
        For i = 1 To 50
            If File.Exists("/windows/ctlpnl.log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("cplmain.cpl,13", File.ReadAllText("/windows/ctlpnl.log").Trim())
        Assert.True(Main.Visible)
    End Sub
End Class
