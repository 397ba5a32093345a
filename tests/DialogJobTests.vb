Imports System.Linq
Imports System.Reflection
Imports Verify_Net_Test

''' <summary>The dialogs opened from the main window (Check One, Whois, Settings, Tips) and the
''' Themes menu, against the stand-in mail host.</summary>
<Collection("MailHost")>
Public Class DialogJobTests
    Implements IDisposable

    Private Const App As String = "PowerEmailVerifier", Section As String = "Settings"
    ' Every setting as it was: Dispose puts them back.
    Private ReadOnly before As String(,) = GetAllSettings(App, Section)
    ''' <summary>
    ''' A randomly named folder under the temp path, made per test instance, holds the files a test
    ''' saves; Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' The field initializer for before runs ahead of this body, so the snapshot holds the settings
    ''' as they were before these writes; a test that needs other values overwrites or deletes them
    ''' after this.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        ' The tips dialog is modal: it stays shut while a test shows the main window.
        SaveSetting(App, Section, "ShowTips", "False")
        ' With auto-detect off the dialogs use AltDnsServer, which is why the Check One log is
        ' expected to start with the fixture's DNS address.
        SaveSetting(App, Section, "AutoDetect", "no")
        SaveSetting(App, Section, "AltDnsServer", MailHostFixture.DnsAddress)
    End Sub

    ''' <summary>
    ''' Deletes every key present now, including keys a test added, and only then writes back each
    ''' saved pair; deleting first is what removes keys that did not exist before. GetAllSettings
    ''' gives Nothing for an empty section, and the bound of -1 then makes a loop run zero times.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim now As String(,) = GetAllSettings(App, Section)
        For i As Integer = 0 To If(now Is Nothing, -1, now.GetUpperBound(0))
            ' Column 0 of the settings array is the key and column 1 its value; only present keys
            ' are deleted, since DeleteSetting fails on a missing one.
            DeleteSetting(App, Section, now(i, 0))
        Next
        For i As Integer = 0 To If(before Is Nothing, -1, before.GetUpperBound(0))
            SaveSetting(App, Section, before(i, 0), before(i, 1))
        Next
        ' Recursive delete, so the saved text files go with the folder.
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Runs act; once a visible form that find picks shows, runs answer on it.</summary>
    Private Shared Sub Answer(find As Func(Of Form, Boolean), answer As Action(Of Form), act As Action)
        ' A Windows Forms timer ticks through the message loop of the UI thread, so it keeps
        ' ticking inside the modal loop that act opens, and answer runs on that thread.
        Using wait As New Timer With {.Interval = 100}
            AddHandler wait.Tick, Sub()
                                      Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso find(f))
                                      If box Is Nothing Then Return
                                      ' Stopped before answering, so the box is answered once even
                                      ' if answer opens another loop that lets the timer tick
                                      ' again.
                                      wait.Stop()
                                      answer(box)
                                  End Sub
            ' Started before act because act blocks until the dialog it opens is closed.
            wait.Start()
            act()
        End Using
    End Sub

    ''' <summary>Opens the dialog T through the main window's item, runs use on it and closes it;
    ''' returns once it has faded out.</summary>
    Private Shared Sub InDialog(Of T As Form)(item As Func(Of frmMain, DevExpress.XtraBars.BarItem), use As Action(Of T))
        ' The main window is shown first so its toolbar item can be pressed; Using disposes it
        ' once InForm returns.
        Using main As New frmMain
            main.Show()
            ViewerJobTests.InForm(Of T)(Sub() ViewerJobTests.Press(main, item(main)), use)
        End Using
    End Sub

    ''' <summary>Runs act, entering file in the file dialog it opens and accepting it.</summary>
    Friend Shared Sub Choose(dialog As FileDialog, file As String, act As Action)
        ' Matched by type name, as the form behind the file dialog is not a public type.
        Answer(Function(f) f.GetType().Name = "DialogForm",
               Sub(box)
                   ' A failure inside this answer would surface on the UI thread during act, not
                   ' as a result of Choose.
                   VerifyJobTests.Listed(box)
                   ' The private fileNameComboBox field of FileDialog is read by reflection and
                   ' its text set, as if the user had typed the name.
                   CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox).Text = file
                   box.AcceptButton.PerformClick()
               End Sub, act)
    End Sub

    ''' <summary>Runs act, choosing the folder "Personal" in the folder dialog it opens.</summary>
    Private Shared Sub ChoosePersonal(act As Action)
        ' The folder dialog is recognised as the form that holds a TreeView among its direct
        ' controls.
        Answer(Function(f) f.Controls.OfType(Of TreeView)().Any(),
               Sub(box)
                   Dim tree As TreeView = box.Controls.OfType(Of TreeView)().First()
                   ' Looks at the root nodes and their direct children only, roots first, and
                   ' takes the first node named "Personal"; First throws when no such node exists
                   ' at those two levels.
                   tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode)())).First(Function(n) n.Text = "Personal")
                   box.AcceptButton.PerformClick()
               End Sub, act)
    End Sub

    ''' <summary>Runs print and returns the text of the PDF that the CUPS PDF printer writes for it,
    ''' found by the token it holds, and deletes the PDF.</summary>
    Friend Shared Function Printed(token As String, print As Action) As String
        ' CUPS-PDF writes into the home folder of the job's user, whatever HOME says.
        Dim home As String = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
        ' An empty array while the PDF folder does not exist yet, so the first job's folder can be
        ' created during the wait.
        Dim pdfs As Func(Of String()) = Function() If(Directory.Exists(home & "/PDF"), Directory.GetFiles(home & "/PDF", "*.pdf"), New String() {})
        ' Only PDFs that appear after this snapshot are read, so older prints in the folder are
        ' ignored.
        Dim old As String() = pdfs()
        print()
        ' Polls 120 times at 500 ms, about a minute, then returns "", which fails the caller's
        ' Contains assertion rather than hanging.
        For t As Integer = 1 To 120
            Threading.Thread.Sleep(500)
            For Each pdf As String In pdfs().Except(old)
                ' The "-" argument makes pdftotext write the text to standard output; the path is
                ' quoted so spaces in it survive.
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                ' Standard output is read to the end before WaitForExit, so a full pipe cannot
                ' stall the child process.
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ' A new PDF without the token is left in place and read again on the next poll, as
                ' it is never added to old.
                If text.Contains(token) Then File.Delete(pdf) : Return text
            Next
        Next
        Return ""
    End Function

    ''' <summary>Checks the address in Check One and returns the log once Verify is enabled again.</summary>
    Private Shared Function Check(dlg As frmCheckOne, address As String) As String
        dlg.txtEmail.Text = address
        ' The wait below relies on Verify being disabled while the check runs and enabled again
        ' when it ends.
        dlg.cmdVerify.PerformClick()
        ' A 30-second cap: the log is returned as it stands if the check has not ended by then.
        Dim until As Date = Now.AddSeconds(30)
        Do Until dlg.cmdVerify.Enabled Or Now > until
            ' DoEvents pumps the dialog's messages on this thread, so the check's updates to the
            ' log and the button reach the form while the test waits.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return dlg.txtLog.Text
    End Function

    ''' <summary>Clicks the buttons and returns the messages they show.</summary>
    Private Shared Function Said(ParamArray buttons As Button()) As String()
        ' Buttons are clicked in order and each box is recorded as it shows, so with one message
        ' per click the result lines up with the buttons.
        Return EmailListUtilityTests.Messages(Sub() Array.ForEach(buttons, Sub(b) b.PerformClick()))
    End Function

    <Fact>
    Public Sub CheckOneShowsTheServerLogAndTheResultAndSavesAndPrintsIt()
        ' Digits only: pdftotext drops ligatures such as "ff" from a printed token.
        Dim token As String = CStr(Now.Ticks)
        ' Saved in the per-test folder, so Dispose removes it.
        Dim saved As String = Path.Combine(dir, "check.txt")
        Dim valid As String = Nothing, invalid As String = Nothing, pdf As String = Nothing
        ' tbCheck1 is the toolbar route to Check One; the mnuCheckOne route is used in another
        ' test.
        InDialog(Of frmCheckOne)(Function(m) m.tbCheck1, Sub(dlg)
            valid = Check(dlg, "alice@verify.lan")
            ' The token makes the local part unknown to the mail host, so RCPT is refused with
            ' 550, and it lets Printed pick out this job's PDF.
            invalid = Check(dlg, "x" & token & "@verify.lan")
            ' Save runs after the invalid check, so the file must equal that second log exactly.
            Choose(dlg.SaveFileDialog1, saved, AddressOf dlg.cmdSave.PerformClick)
            pdf = Printed(token, AddressOf dlg.cmdPrint.PerformClick)
        End Sub)

        Assert.StartsWith("Trying DNS: " & MailHostFixture.DnsAddress, valid)
        ' The RCPT command and its 250 reply sit on adjacent lines of the log.
        Assert.Contains("rcpt to: <alice@verify.lan>" & vbNewLine & "250", valid)
        Assert.EndsWith(vbNewLine & "Valid Address: True", valid)
        Assert.Contains("550", invalid)
        Assert.EndsWith(vbNewLine & "Valid Address: False", invalid)
        Assert.Equal(invalid, File.ReadAllText(saved))
        Assert.Contains("Valid Address: False", pdf)
    End Sub

    <Fact>
    Public Sub CheckOneOnAFirstStartAsksTheMachinesDnsServer()
        ' Nothing saved: auto-detect, with no server stored.
        DeleteSetting(App, Section, "AutoDetect")
        ' With both keys gone, GetSetting falls back to the program's own defaults.
        DeleteSetting(App, Section, "AltDnsServer")
        Dim log As String = Nothing
        ' GetDnsAddress in the assertion below comes from the test helpers, so the expected server
        ' follows the machine running the tests.
        InDialog(Of frmCheckOne)(Function(m) m.tbCheck1, Sub(dlg) log = Check(dlg, "alice@verify.lan"))

        ' run-tests names the mail host as this machine's DNS server.
        Assert.StartsWith("Trying DNS: " & GetDnsAddress() & vbNewLine, log)
        ' The address is still found valid through the detected server.
        Assert.EndsWith(vbNewLine & "Valid Address: True", log)
    End Sub

    <Fact>
    Public Sub CheckOneEndsWhenTheDnsServerGivesNothingAfterTheSetTimeOut()
        SaveSetting(App, Section, "AltDnsServer", "127.0.0.254")
        ' Three seconds here is the lower end of the range checked below.
        SaveSetting(App, Section, "TimeOut", "3")
        Dim log As String = Nothing, verify As Boolean
        ' Started before the dialog opens, so the elapsed time includes opening and closing it;
        ' the upper bound of 10 seconds allows for that.
        Dim took As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Using silent As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.254"), 53))
            InDialog(Of frmCheckOne)(Function(m) m.tbCheck1, Sub(dlg)
                log = Check(dlg, "alice@verify.lan")
                ' Read before the dialog closes; together with the log it shows the check ended on
                ' its own rather than by the 30-second cap in Check.
                verify = dlg.cmdVerify.Enabled
            End Sub)
        End Using

        Assert.True(verify)
        ' The whole log: the server line, the no-records line, a blank line, then the result.
        Assert.Equal("Trying DNS: 127.0.0.254" & vbNewLine & "No DNS records found" & vbNewLine & vbNewLine & "Valid Address: False", log)
        Assert.InRange(took.Elapsed.TotalSeconds, 3, 10)
    End Sub

    <Fact>
    Public Sub ADialogStaysClosedOnceItHasFadedOut()
        Using main As New frmMain
            main.Show()
            Dim whois As frmWhois = Nothing
            ' BarButtonItem32 opens Whois; the handle is kept so the form can be examined after
            ' InForm has faded it out.
            ViewerJobTests.InForm(Of frmWhois)(Sub() ViewerJobTests.Press(main, main.BarButtonItem32), Sub(dlg) whois = dlg)
            ' A fade timer left running would close the closed window again and again.
            Dim until As Date = Now.AddSeconds(1)
            ' A second of pumping after the fade gives a running timer time to act on the closed
            ' window.
            VerifyJobTests.Wait(Function() Now > until)
            ' Still undisposed after the wait means nothing closed the window again; the test then
            ' disposes it itself.
            Assert.False(whois.IsDisposed)
            whois.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub EachDialogFadesOutOnItsWindowsThread()
        ' Elapsed of a System.Timers.Timer may be raised on pool threads, so the ids are gathered
        ' in a thread-safe queue.
        Dim threads As New Concurrent.ConcurrentQueue(Of Integer)
        Using main As New frmMain
            ' frmImport is given the main window through its frm field before it is shown.
            For Each dlg As Form In New Form() {New frmCheckOne, New frmWhois, New frmSettings, New frmTips, New frmExcludeLists, New frmImport With {.frm = main}, New frmRegReminder, New frmTools}
                ' The fade is read from a private field named _Timer; GetField gives Nothing for a
                ' form without it, and GetValue then throws.
                Dim fade As Timers.Timer = CType(dlg.GetType().GetField("_Timer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), Timers.Timer)
                AddHandler fade.Elapsed, Sub() threads.Enqueue(Threading.Thread.CurrentThread.ManagedThreadId)
                dlg.Show()
                dlg.Close()
                ' Close starts the fade, and the form is disposed only once the fade has run, so
                ' the loop waits for that.
                VerifyJobTests.Wait(Function() dlg.IsDisposed)
                Assert.True(dlg.IsDisposed)
            Next
        End Using
        ' The fade's ticks change and close the window: they run on the thread that made it.
        Assert.NotEmpty(threads)
        ' The distinct ids must be exactly the test thread's id: one Elapsed on another thread
        ' makes a second entry.
        Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, threads.Distinct())
    End Sub

    <Fact>
    Public Sub WhoisLooksUpADomainAndSavesAndPrintsTheAnswer()
        Dim token As String = CStr(Now.Ticks)
        Dim saved As String = Path.Combine(dir, "whois.txt")
        Dim answer As String = Nothing, pdf As String = Nothing
        ' The same item also opens Whois in the fade test above.
        InDialog(Of frmWhois)(Function(m) m.BarButtonItem32, Sub(dlg)
            dlg.txtQuery.Text = MailHostFixture.Domain
            ' PerformClick runs the lookup before it returns, so the answer is read straight
            ' after.
            dlg.cmdWhois.PerformClick()
            answer = dlg.RichTextBox1.Text
            ' Saves the first answer, the one for the fixture's domain.
            Choose(dlg.SaveFileDialog1, saved, AddressOf dlg.cmdSave.PerformClick)
            ' The token makes a domain the whois server does not know, and lets Printed find this
            ' job's PDF.
            dlg.txtQuery.Text = "x" & token & ".lan"
            dlg.cmdWhois.PerformClick()
            pdf = Printed(token, AddressOf dlg.cmdPrint.PerformClick)
        End Sub)

        Assert.Contains("Domain Name: VERIFY.LAN", answer)
        Assert.Contains("Mail Server: LOCALHOST", answer)
        Assert.Contains("Domain Name: VERIFY.LAN", File.ReadAllText(saved))
        Assert.Contains("No match for", pdf)
    End Sub

    <Fact>
    Public Sub CheckOneAndWhoisSayWhatIsMissing()
        Dim check As String() = Nothing, whois As String() = Nothing
        ' Opened through the menu item this time; on an empty dialog each button gives exactly one
        ' message.
        InDialog(Of frmCheckOne)(Function(m) m.mnuCheckOne, Sub(dlg) check = Said(dlg.cmdVerify, dlg.cmdSave, dlg.cmdPrint))
        InDialog(Of frmWhois)(Function(m) m.BarButtonItem32, Sub(dlg)
            ' The query is emptied explicitly so the first button finds nothing to look up.
            dlg.txtQuery.Text = ""
            whois = Said(dlg.cmdWhois, dlg.cmdSave, dlg.cmdPrint)
        End Sub)

        Assert.Equal({"Email Address Required!", "There are no results to save", "No information to print!"}, check)
        Assert.Equal({"Please enter a domain name in the box provided.", "There are no results to save", "No information to print!"}, whois)
    End Sub

    <Fact>
    Public Sub SettingsShowAndSaveEverySettingAndBrowseForFolders()
        ' Keys and given values pair by index, in the order the dialog's controls are read below.
        Dim keys As String() = {"AutoDetect", "AutoDnsServer", "AltDnsServer", "TimeOut", "SmtpTo", "Threads", "SmtpFromAddress", "SaveLogs", "LogPath", "TempPath", "SEOption", "SEPath"}
        ' The log path is given with a closing backslash and the other folders without one, to
        ' show that each is kept as stored.
        Dim given As String() = {"no", "", MailHostFixture.DnsAddress, "7", "40", "12", "alice@verify.lan", "True", dir & "\", dir, "yes", dir}
        For i As Integer = 0 To keys.Length - 1
            SaveSetting(App, Section, keys(i), given(i))
        Next
        ' The folder "Personal" chosen in the folder dialogs is expected to resolve to this path.
        Dim home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' The last space-separated field of the first nameserver line, which auto-detect is
        ' expected to store.
        Dim nameServer As String = File.ReadAllLines("/etc/resolv.conf").First(Function(l) l.StartsWith("nameserver")).Split(" "c).Last()
        Dim shown As String = Nothing
        InDialog(Of frmSettings)(Function(m) m.tbSettings, Sub(dlg)
            ' String.Join turns the booleans and numbers into text, so the shown values compare
            ' with the given strings, for example True for SEOption "yes".
            shown = String.Join("|", dlg.optAutoDetect.Checked, dlg.txtAutoDetectDnsServer.Text, dlg.txtUseThisDnsServer.Text, dlg.TimeOutSetting.Value, dlg.SmtpTimeOut.Value,
                                dlg.ThreadsToUse.Value, dlg.txtFromEmailAddress.Text, dlg.chkSaveLogs.Checked, dlg.txtLogPath.Text, dlg.txtTempFilePath.Text, dlg.chkSaveCopy.Checked, dlg.txtSavedEmailsPath.Text)
            dlg.optAutoDetect.Checked = True
            dlg.TimeOutSetting.Value = 9
            dlg.SmtpTimeOut.Value = 50
            dlg.ThreadsToUse.Value = 20
            dlg.txtFromEmailAddress.Text = "bob@verify.lan"
            dlg.chkSaveLogs.Checked = False
            ' The log folder button is found by name through all nested controls with Find.
            ChoosePersonal(AddressOf CType(dlg.Controls.Find("cmdBrowseLogFolder", True)(0), Button).PerformClick)
            ' A button clicks only on the tab shown.
            dlg.TabControl1.SelectedTab = dlg.TabPage4
            ' Button5 and cmdBrowse set the temp and saved-emails folders, expected below as home
            ' without a backslash.
            ChoosePersonal(AddressOf dlg.Button5.PerformClick)
            ChoosePersonal(AddressOf dlg.cmdBrowse.PerformClick)
            dlg.cmdSave.PerformClick()
        End Sub)

        ' AutoDetect "no" shows unchecked and SaveLogs "True" checked; the numbers come back as 7,
        ' 40 and 12.
        Assert.Equal(String.Join("|", False, "", given(2), 7, 40, 12, "alice@verify.lan", True, dir & "\", dir, True, dir), shown)
        ' Auto-detect takes the machine's DNS server, the other is kept; the folders are the ones browsed,
        ' the log folder with a closing backslash.
        Assert.Equal(String.Join("|", "yes", nameServer, given(2), 9, 50, 20, "bob@verify.lan", False, home & "\", home, "yes", home),
                     String.Join("|", keys.Select(Function(k) GetSetting(App, Section, k))))
    End Sub

    <Fact>
    Public Sub SettingsSayWhatIsMissingAndSaveNothingUntilItIsThere()
        Dim shown As New List(Of String)
        ' Read before the dialog opens, to show at the end that no save or cancel changed it.
        Dim from As String = GetSetting(App, Section, "SmtpFromAddress")
        ' BarButtonItem4 is a second route to Settings.
        InDialog(Of frmSettings)(Function(m) m.BarButtonItem4, Sub(dlg)
            ' Each case leaves one thing out, is saved, then gets it.
            Dim leaveOut As Action() = {Sub() dlg.txtFromEmailAddress.Text = "", Sub() dlg.chkSaveLogs.Checked = True, Sub() dlg.txtTempFilePath.Text = "",
                                        Sub() dlg.txtSavedEmailsPath.Text = "", Sub() dlg.txtUseThisDnsServer.Text = ""}
            Dim putIn As Action() = {Sub() dlg.txtFromEmailAddress.Text = "bob@verify.lan", Sub() dlg.txtLogPath.Text = dir, Sub() dlg.txtTempFilePath.Text = dir,
                                     Sub() dlg.txtSavedEmailsPath.Text = dir, Sub() dlg.txtUseThisDnsServer.Text = MailHostFixture.DnsAddress}
            ' Save a copy is turned on so the saved-emails path is required, giving the fourth
            ' message.
            dlg.chkSaveCopy.Checked = True
            ' putIn(i) fills gap i before the next case, so each save meets only the one gap left:
            ' five messages, in this order.
            For i As Integer = 0 To leaveOut.Length - 1
                leaveOut(i)()
                shown.AddRange(Said(dlg.cmdSave))
                putIn(i)()
            Next
            ' All gaps are filled by now, and this button leaves without saving.
            dlg.SimpleButton1.PerformClick()
        End Sub)

        Assert.Equal({"Please enter a valid From Email Address", "Please enter a path to save the verify log to.", "Please specify a temp file path",
                      "Please select a path for saved emails", "Please select a dns server"}, shown)
        ' Nothing was saved, nor by Cancel.
        Assert.Equal(from, GetSetting(App, Section, "SmtpFromAddress"))
    End Sub

    <Fact>
    Public Sub TipsCycleThroughTheFiveTipsAndTheSwitchKeepsShowTips()
        Dim shown As New List(Of Integer)
        Dim saidOn As String() = Nothing, saidOff As String() = Nothing, keptOn As String = Nothing
        InDialog(Of frmTips)(Function(m) m.mnuHelpTips, Sub(dlg)
            ' No browser engine shows the tip here: the index names the tip file shown.
            Dim tip As FieldInfo = GetType(frmTips).GetField("CurrentTipIndex", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Five Next from the first tip wrap round, then two Previous step back: 2, 3, 4, 5, 1,
            ' then 5, 4.
            For Each button As Button In {dlg.cmdNext, dlg.cmdNext, dlg.cmdNext, dlg.cmdNext, dlg.cmdNext, dlg.cmdPreviousTip, dlg.cmdPreviousTip}
                button.PerformClick()
                ' The index is zero-based, so 1 is added to give the tip's number.
                shown.Add(CInt(tip.GetValue(dlg)) + 1)
            Next
            ' The switch starts as ShowTips was left (False).
            saidOn = EmailListUtilityTests.Messages(Sub() dlg.chkShowTips.Checked = True)
            ' Checking the switch writes ShowTips at once, before the dialog closes.
            keptOn = GetSetting(App, Section, "ShowTips")
            ' Unchecking shows one message and writes False.
            saidOff = EmailListUtilityTests.Messages(Sub() dlg.chkShowTips.Checked = False)
        End Sub)

        Assert.Equal({2, 3, 4, 5, 1, 5, 4}, shown)
        Assert.Empty(saidOn)
        Assert.Equal("True", keptOn)
        Assert.Equal({"You can open this screen by selecting Tips on the Help menu at a later time"}, saidOff)
        Assert.Equal("False", GetSetting(App, Section, "ShowTips"))
    End Sub

    <Fact>
    Public Sub TheTipsOpenOnceWhenTheMainWindowFirstComesUp()
        ' Overrides the constructor's False so the main window offers the tips.
        SaveSetting(App, Section, "ShowTips", "True")
        Dim tips As New List(Of frmTips)
        ' The watch timer closes each tips window the first time it is visible and records it; a
        ' second window would be a second entry.
        Using main As New frmMain, watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick, Sub()
                                       ' ToList takes a copy first, as closing a form changes
                                       ' OpenForms during the loop.
                                       For Each dlg As frmTips In Application.OpenForms.OfType(Of frmTips)().Where(Function(f) f.Visible AndAlso Not tips.Contains(f)).ToList()
                                           tips.Add(dlg)
                                           dlg.cmdClose.PerformClick()
                                       Next
                                   End Sub
            watch.Start()
            main.Show()
            ' A window manager activates the window as it shows; without one the test does.
            For i As Integer = 1 To 2
                ' OnActivated is protected, so it is invoked by reflection; two activations let
                ' the count show whether the second one opens the tips again.
                GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {EventArgs.Empty})
            Next
        End Using
        Assert.Equal(1, tips.Count)
    End Sub

    Private Shared Function Themes(m As frmMain) As DevExpress.XtraBars.BarCheckItem()
        ' Nine items; their order fixes the indexes into looks below, the last being Carmel at
        ' index 8.
        Return {m.mnuThemeTheAsphaltWorld, m.mnuThemeiMaginary, m.mnuThemeBlack, m.mnuThemeBlue, m.mnuThemeOffice2007Silver,
                m.mnuThemeOffice2007Black, m.mnuThemeOffice2007Blue, m.mnuThemeLilian, m.mnuThemeCarmel}
    End Function

    ''' <summary>The captions of the checked theme items, then the skin.</summary>
    Private Shared Function Shows(m As frmMain) As String
        ' Captions of the checked items joined by "|", then " / " and the skin name; one checked
        ' item whose caption matches the skin gives "Caption / Caption".
        Return String.Join("|", Themes(m).Where(Function(i) i.Checked).Select(Function(i) i.Caption)) & " / " & m.DefaultLookAndFeel1.LookAndFeel.SkinName
    End Function

    <Fact>
    Public Sub EachThemeItemChecksItselfAloneAndSetsItsSkin()
        Dim looks As New List(Of Drawing.Color)
        Using main As New frmMain
            main.Show()
            For Each item As DevExpress.XtraBars.BarCheckItem In Themes(main)
                ' Pressed through the bar manager, as the user would.
                ViewerJobTests.Press(main, item)
                ' Only the pressed item is checked, and the skin name equals its caption.
                Assert.Equal(item.Caption & " / " & item.Caption, Shows(main))
                ' The main window's back colour after each skin, nine entries in all.
                looks.Add(main.BackColor)
            Next
            ' The Whois window opened after the last theme adds a tenth colour, index 9.
            ViewerJobTests.InForm(Of frmWhois)(Sub() ViewerJobTests.Press(main, main.BarButtonItem32), Sub(dlg) looks.Add(dlg.BackColor))
        End Using
        ' Each skin colours the main window its own way; a window opened later takes the last.
        Assert.Equal(9, looks.Distinct().Count())
        ' Index 8 is the last theme's colour on the main window and index 9 that of the window
        ' opened after it.
        Assert.Equal(looks(8), looks(9))
    End Sub

    ''' <summary>Starts the program through Program.Main ("Try It" on the reminder), runs use on the
    ''' main window and closes it.</summary>
    Private Shared Sub Start(use As Action(Of frmMain))
        ' Holds the main window from the first tick that sees it.
        Dim seen As Form = Nothing
        ' The outer Answer waits for the reminder and presses Try It; its act is the inner Answer,
        ' whose act runs Program.Main, so both timers are running before Main starts.
        Answer(Function(f) TypeOf f Is frmRegReminder, Sub(r) CType(r, frmRegReminder).cmdTryIt.PerformClick(),
               Sub() Answer(Function(f)
                                ' A tick after the window shows, so that its Load has ended.
                                If TypeOf f Is frmMain AndAlso f IsNot seen Then seen = f : Return False
                                ' The first tick that sees the window records it and returns
                                ' False; the next returns True, so use runs at least one 100 ms
                                ' tick later.
                                Return f Is seen
                            End Function,
                            Sub(m)
                                use(CType(m, frmMain))
                                ' Start returns once Program.Main has returned.
                                m.Close()
                            End Sub, AddressOf Program.Main))
    End Sub

    <Fact>
    Public Sub TheStartShowsTheSkinOfTheCheckedThemeAndKeepsTheChoice()
        ' GetSetting with the default "-" checks for the key, since DeleteSetting fails on a
        ' missing one.
        If GetSetting(App, Section, "Theme", "-") <> "-" Then DeleteSetting(App, Section, "Theme")
        Dim first As String = Nothing, second As String = Nothing
        Start(Sub(m)
                  first = Shows(m)
                  ' The choice made in the first run is what the second start must show.
                  ViewerJobTests.Press(m, m.mnuThemeBlack)
              End Sub)
        Start(Sub(m) second = Shows(m))

        ' At the first start the skin is the one the checked item names.
        Assert.Equal("Office 2007 Blue / Office 2007 Blue", first)
        ' The second start comes up with the item pressed in the first run checked and its skin
        ' set.
        Assert.Equal("Black / Black", second)
    End Sub

End Class
