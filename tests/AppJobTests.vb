Imports Verify_Net_Test

''' <summary>The home page, registering and leaving the program, and the session log that a run
''' writes, from the main window against the stand-in mail host.</summary>
<Collection("MailHost")>
Public Class AppJobTests
    Implements IDisposable

    Private Const App As String = "PowerEmailVerifier"
    ''' <summary>
    ''' Keep(App) runs when each test instance is built, before the constructor writes ShowTips, and
    ''' Dispose calls the action it returns first of all.
    ''' </summary>
    Private ReadOnly putBack As Action = ViewerJobTests.Keep(App)
    ''' <summary>
    ''' The caller's EASENDMAIL_DNS and PATH are read at construction so that Dispose can put them
    ''' back after the constructor and the first test overwrite them.
    ''' </summary>
    Private ReadOnly dns As String = Environment.GetEnvironmentVariable("EASENDMAIL_DNS")
    Private ReadOnly searchPath As String = Environment.GetEnvironmentVariable("PATH")
    ''' <summary>
    ''' Each test instance gets its own random temp folder for the scripts, the opened record and
    ''' the session log, and Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        ' The tips dialog is modal: it stays shut while a test shows the main window.
        SaveSetting(App, "Settings", "ShowTips", "False")
        ' Set for the whole test to the fixture's address, and restored from dns in Dispose.
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", MailHostFixture.DnsAddress)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        putBack()
        CheckRegistration()
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", dns)
        Environment.SetEnvironmentVariable("PATH", searchPath)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Waits up to ten seconds for the lines of the file, as many as are asked for.</summary>
    Private Shared Function Lines(file As String, count As Integer) As String()
        ' 100 polls 100 ms apart give the ten-second limit, and the loop stops early once the file
        ' has at least count lines.
        For t As Integer = 1 To 100
            If IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= count Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' After a timeout it returns what is there, which may be fewer lines, or an empty array if
        ' the file never appeared, so the length asserts fail rather than throw.
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function

    <Fact>
    Public Sub HomeRegisterAndExitOpenTheSiteAndLeaveItUnregistered()
        ' Mono starts a URL as a program found on PATH: a script at each address records it.
        Dim opened As String = Path.Combine(dir, "opened")
        ' The URL, slashes and all, becomes a path under bin, so CreateDirectory makes its parent
        ' folders first.
        For Each url As String In {"http://www.vendor.example/VisitWebsite.aspx", "http://vendor.example/VisitWebsite.aspx", "http://www.vendor.example/VisitWebSite.aspx"}
            Dim script As String = Path.Combine(dir, "bin", url)
            Directory.CreateDirectory(Path.GetDirectoryName(script))
            ' Each script appends its own URL as one line, so the lines of opened follow the order
            ' of launches.
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo '" & url & "' >> '" & opened & "'" & vbLf)
            ' WaitForExit makes the script executable before any button can start it.
            Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Next
        ' bin comes first, ahead of the rest of PATH, and Dispose restores searchPath.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dir, "bin") & ":" & searchPath)

        Using frm As New frmMain
            frm.Show()
            ViewerJobTests.Press(frm, frm.tbHome)
            ' Home opens only the first address.
            Assert.Equal({"http://www.vendor.example/VisitWebsite.aspx"}, Lines(opened, 1))
            ' The first lambda presses BarButtonItem8 and the second acts on the form that press
            ' shows.
            ViewerJobTests.InForm(Of frmRegReminder)(
                Sub() ViewerJobTests.Press(frm, frm.BarButtonItem8),
                Sub(reminder)
                    ViewerJobTests.InForm(Of Register)(AddressOf reminder.cmdRegister.PerformClick,
                                                       Sub(reg)
                                                           reg.txtCustName.Text = "Verify Lan Ltd"
                                                           reg.txtRegKey.Text = "ABCD-EFGH-1234"
                                                           reg.cmdOK.PerformClick()
                                                       End Sub)
                    ' The key is stored, but gbRegStatus stays False, so the program is left
                    ' unregistered.
                    Assert.Equal("ABCD-EFGH-1234", GetSetting(App, "Settings", "RegKey", ""))
                    Assert.False(gbRegStatus)
                    reminder.cmdVisitWebSite.PerformClick()
                    reminder.cmdTryIt.PerformClick()
                End Sub)
            ' Exactly two lines are expected at this point, and the third address is checked only
            ' once the form is gone.
            Assert.Equal(2, Lines(opened, 2).Length)

            ' Exit shows this single message and hides the form.
            Assert.Equal({"This is an unregistered version of Power Email Verifier.  To register please visit our web site. This message doesn't appear in the registered version"},
                         EmailListUtilityTests.Messages(Sub() ViewerJobTests.Press(frm, frm.tbExit)))
            Assert.False(frm.Visible)
        End Using
        ' After Using disposes the form, all three addresses are present in launch order.
        Assert.Equal({"http://www.vendor.example/VisitWebsite.aspx", "http://vendor.example/VisitWebsite.aspx", "http://www.vendor.example/VisitWebSite.aspx"}, Lines(opened, 3))
    End Sub

    <Fact>
    Public Sub TheRunWritesItsSessionLogToTheLogFolderOnlyWhenSaveLogsIsOn()
        ' Logs go to this instance's temp folder, so Single sees only the files this test writes.
        SaveSetting(App, "Settings", "LogPath", dir)
        Using frm As New frmMain
            ' This run comes before SaveLogs is set to True.
            VerifyJobTests.Verify(frm, "alice@verify.lan", "nobody@verify.lan")
        End Using
        SaveSetting(App, "Settings", "SaveLogs", "True")
        Using frm As New frmMain
            VerifyJobTests.Verify(frm, "alice@verify.lan", "nobody@verify.lan")
        End Using
        ' One log: the run without SaveLogs wrote none.
        Dim log As String = Directory.GetFiles(dir).Single()
        Assert.Matches("/Session Log \d+-\d+ \d{4} [^/]+\.csv$", log)
        ' One header row and one row for each address.
        Dim rows() As String = Lines(log, 3)
        Assert.Equal(3, rows.Length)
        Assert.Equal("Email,Status,Comments,MX Server,Time Finished", rows(0))
        ' Rows follow the order of the addresses passed to Verify, alice with a 250 reply and
        ' nobody with a 550.
        Assert.StartsWith("alice@verify.lan,VALID,250 ", rows(1))
        Assert.StartsWith("nobody@verify.lan,IN-VALID,550 ", rows(2))
    End Sub

End Class
