Imports System.Drawing
Imports System.Linq
Imports Verify_Net_Test

''' <summary>Importing a list, verifying it, stopping, resetting, saving, printing and reading the
''' results, through frmMain's toolbar, its menus and dialogs, against the stand-in mail host.</summary>
<Collection("MailHost")>
Public Class VerifyJobTests
    Implements IDisposable

    ' ProcessNextMxServer names no DNS server: the EASendMail stand-in asks the mail host's.
    Private ReadOnly dns As String = Environment.GetEnvironmentVariable("EASENDMAIL_DNS")
    ' The texts of the message boxes shown, and "preview" for a print preview.
    Private ReadOnly shown As New List(Of String)

    Public Sub New()
        ' The field initializer has already kept the variable's earlier value. Dispose restores
        ' it, and setting Nothing removes the variable if it was unset.
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", MailHostFixture.DnsAddress)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", dns)
    End Sub

    Friend Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Depth-first, with each control before its children and the parent itself left out.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Waits until Mono's file dialog has listed its folder: a listing that ends after
    ''' the dialog has closed throws on its own thread, which ends the whole test run.</summary>
    Friend Shared Sub Listed(dlg As Form)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The reflection follows Mono's FileDialog internals: the form's private owner, its vfs,
        ' and that object's worker thread. A form without an owner FileDialog returns at once.
        Dim owner As FileDialog = TryCast(dlg.GetType().GetField("owner", flags)?.GetValue(dlg), FileDialog)
        If owner Is Nothing Then Return
        Dim vfs As Object = GetType(FileDialog).GetField("vfs", flags).GetValue(owner)
        ' A missing worker is skipped. Join gives up after 10 seconds, and its result is ignored.
        CType(vfs.GetType().GetField("worker", flags).GetValue(vfs), Threading.Thread)?.Join(10000)
    End Sub

    ''' <summary>Opens the menu that the toolbar button shows and clicks its item; message boxes
    ''' are answered OK and their texts kept in shown, a print preview or file dialog is closed.</summary>
    Private Sub ClickMenu(frm As frmMain, button As DevExpress.XtraBars.BarItem, item As ToolStripMenuItem)
        ViewerJobTests.Press(frm, button)
        ' The item's text is the failure message if the menu did not open.
        Assert.True(item.Owner.Visible, item.Text)
        ' The timer keeps polling through the whole click, closing every box or dialog it finds,
        ' since one click can show more than one.
        Using answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        ' ToList copies the open forms, because closing a form
                                        ' changes the collection during the loop.
                                        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                                            If dlg.GetType().Name = "MessageBoxForm" Then
                                                ' The text is read from the private msgbox_text
                                                ' field of Mono's message box form.
                                                shown.Add(CStr(dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)))
                                                dlg.Close()
                                            ElseIf TypeOf dlg Is PrintPreviewDialog Or dlg.GetType().Name = "DialogForm" Then
                                                Listed(dlg)
                                                ' A file dialog is recorded too, so a test that
                                                ' expects none sees one if it opens.
                                                shown.Add(If(TypeOf dlg Is PrintPreviewDialog, "preview", "file dialog"))
                                                dlg.Close()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            item.PerformClick()
        End Using
        ' The menu is hidden so that the next Press opens it afresh.
        item.Owner.Hide()
    End Sub

    ''' <summary>Imports the lines through tbImport: the file dialog takes the file that is set,
    ''' and frmImport imports one address a line.</summary>
    Private Shared Sub Import(frm As frmMain, lines As String())
        Dim list As String = Path.GetTempFileName()
        File.WriteAllLines(list, lines)
        ' The preset FileName is what the accept button of the file dialog takes.
        frm.OpenFileDialog1.FileName = list
        Using answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If TypeOf dlg Is frmImport Then
                                                ' The timer stops at frmImport, after the file
                                                ' dialog has been accepted on an earlier tick.
                                                answer.Stop()
                                                CType(dlg, frmImport).cmdImport.PerformClick()
                                            ElseIf dlg.GetType().Name = "DialogForm" Then
                                                Listed(dlg)
                                                dlg.AcceptButton.PerformClick()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            ViewerJobTests.Press(frm, frm.tbImport)
        End Using
        ' Press has returned by now, with the import done, so the list file can go.
        File.Delete(list)
    End Sub

    Friend Shared Sub Wait(until As Func(Of Boolean))
        ' The condition is polled every 50 ms while messages are pumped. At 60 seconds the method
        ' returns without failing, so callers assert on their own afterwards.
        Dim limit As Date = Now.AddSeconds(60)
        Do Until until() Or Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The texts of a tree list's rows as its grid shows them.</summary>
    Private Shared Function Rows(list As DevExpress.XtraTreeList.TreeList) As String()()
        ' Each tree list holds exactly one DataGridView, and Single throws otherwise. Every row
        ' becomes its cells' values as strings.
        Return AllControls(list).OfType(Of DataGridView)().Single().Rows.Cast(Of DataGridViewRow)() _
            .Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()).ToArray()
    End Function

    ''' <summary>Imports the addresses and verifies them with tbStart, until the run has ended.</summary>
    Friend Shared Sub Verify(frm As frmMain, ParamArray addresses As String())
        frm.Show()
        Import(frm, addresses)
        ViewerJobTests.Press(frm, frm.tbStart)
        ' The run counts as ended only when Stop is disabled, there is one row per address, and
        ' the finished event has been logged. And evaluates all three each time.
        Wait(Function() Not frm.tbStop.Enabled And Rows(frm.lvVerifyResults).Length = addresses.Length And
                 Rows(frm.lvEvents).Any(Function(r) r(1) = "Verify Process Finished..."))
        Assert.False(frm.tbStop.Enabled, "the verification did not finish")
    End Sub

    ''' <summary>Selects the result row of the address, as a click on it does.</summary>
    Private Shared Sub SelectRow(frm As frmMain, address As String)
        Dim grid As DataGridView = AllControls(frm.lvVerifyResults).OfType(Of DataGridView)().Single()
        ' Clearing first makes the next assignment a change even when that cell was already
        ' current.
        grid.CurrentCell = Nothing
        grid.CurrentCell = grid(0, Array.FindIndex(Rows(frm.lvVerifyResults), Function(r) r(0) = address))
    End Sub

    <Fact>
    Public Sub StartVerifiesEveryAddressAgainstItsMailServer()
        Using frm As New frmMain
            frm.Show()
            ' The three addresses cover a valid mailbox, a refused mailbox and a domain with no
            ' host.
            Import(frm, {"alice@verify.lan", "nobody@verify.lan", "carol@nowhere.lan"})
            ViewerJobTests.Press(frm, frm.tbStart)
            ' While the run is going, only Stop is enabled among the four buttons.
            Assert.Equal({False, True, False, False}, {frm.tbStart.Enabled, frm.tbStop.Enabled, frm.tbReset.Enabled, frm.tbSettings.Enabled})
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, frm.ProgressBarStatusBar.Visibility)
            Wait(Function() Not frm.tbStop.Enabled And Rows(frm.lvVerifyResults).Length = 3)
            ' The thread that ends the session goes on after the buttons switch.
            Dim settled As Date = Now.AddSeconds(1)
            ' This waits a fixed second, so the later checks see the state after that thread.
            Wait(Function() Now > settled)

            Assert.Equal({False, False, True, True}, {frm.tbStart.Enabled, frm.tbStop.Enabled, frm.tbReset.Enabled, frm.tbSettings.Enabled})
            ' Rows are keyed by address in column 0. Columns 1 to 3 hold status, server reply and
            ' MX host, and column 4 the finish time.
            Dim byAddress = Rows(frm.lvVerifyResults).ToDictionary(Function(r) r(0))
            Assert.Equal({"VALID", "250 Sender OK", "localhost"}, byAddress("alice@verify.lan").Skip(1).Take(3))
            Assert.Equal({"IN-VALID", "550 No such mailbox: nobody@verify.lan", "localhost"}, byAddress("nobody@verify.lan").Skip(1).Take(3))
            Assert.Equal("IN-VALID", byAddress("carol@nowhere.lan")(1))
            Assert.Contains("nowhere.lan", byAddress("carol@nowhere.lan")(2))
            Assert.Matches("^\d+:\d\d:\d\d", byAddress("carol@nowhere.lan")(4))
            ' The valid address was only asked for: no message was sent to it.
            Dim alice As String = frm.VerifyList.Single(Function(r) r.EmailAddress = "alice@verify.lan").SessionLog
            Assert.Contains("C: RCPT TO:<alice@verify.lan>", alice)
            Assert.DoesNotContain("C: DATA", alice)
            ' Each row's tag is the index of its address in VerifyList.
            For i As Integer = 0 To 2
                ' Tag gives the index into VerifyList: row i's address must match VerifyList at
                ' that tag.
                Assert.Equal(Rows(frm.lvVerifyResults)(i)(0), frm.VerifyList(CInt(frm.lvVerifyResults.Nodes(i).Tag)).EmailAddress)
            Next
            ' The Status cells of rows without the focus are painted green or red.
            Dim grid As DataGridView = AllControls(frm.lvVerifyResults).OfType(Of DataGridView)().Single()
            ' With no current cell, no row is painted in focus colours.
            grid.CurrentCell = Nothing
            Using shot As New Bitmap(grid.Width, grid.Height)
                grid.DrawToBitmap(shot, New Rectangle(0, 0, grid.Width, grid.Height))
                For Each row As DataGridViewRow In grid.Rows
                    Dim cell As Rectangle = grid.GetCellDisplayRectangle(1, row.Index, False)
                    ' The pixel is taken one in from the Status cell's left edge, half-way down.
                    ' For (0,128,0), G − R is 128, which passes as green.
                    Dim p As Color = shot.GetPixel(cell.X + 1, cell.Y + cell.Height \ 2)
                    Assert.True(If(CStr(row.Cells(1).Value) = "VALID", p.G - p.R > 100, p.R - p.G > 100), row.Cells(1).Value & ": " & p.ToString())
                Next
            End Using
            Assert.Equal("Checked Emails: 3", frm.sbCheckedEmails.Caption)
            Assert.Equal("Valid Emails: 1", frm.sbValidEmails.Caption)
            Assert.Equal("Unverified Emails: 2", frm.sbInvalidEmails.Caption)
            ' The bar ends at 100 and is then hidden.
            Assert.Equal(100, CInt(frm.ProgressBarStatusBar.EditValue))
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.ProgressBarStatusBar.Visibility)
            ' The session ends once, its sound played without an error box.
            Assert.Equal({"Verify Process Started...", "Verify Process Finished..."}, Rows(frm.lvEvents).Select(Function(r) r(1)))
            ' An error box left open by the sound would appear here as a message box form.
            Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm"))
        End Using
    End Sub

    <Fact>
    Public Sub AnAddressWhoseLookupFailsIsCountedAndTheRunEnds()
        ' No DNS server answers there: every lookup fails.
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", "127.0.0.54")
        Using frm As New frmMain
            ' No message box opens during a run whose lookups all fail. Both addresses still get
            ' rows.
            Assert.Empty(EmailListUtilityTests.Messages(Sub() Verify(frm, "alice@verify.lan", "bob@verify.lan")))
            Assert.Equal("Unverified Emails: 2", frm.sbInvalidEmails.Caption)
            Assert.All(Rows(frm.lvVerifyResults), Sub(r) Assert.Equal("IN-VALID", r(1)))
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheRunMidwayAndResetClearsTheWindow()
        Using frm As New frmMain
            frm.Show()
            ' 300 addresses keep the run going long enough to be stopped midway.
            Import(frm, Enumerable.Range(1, 300).Select(Function(i) "user" & i & "@verify.lan").ToArray())
            ViewerJobTests.Press(frm, frm.tbStart)
            Wait(Function() frm.lvVerifyResults.Nodes.Count > 0)
            ViewerJobTests.Press(frm, frm.tbStop)
            ' The row count is taken right after Stop. After two seconds it must be unchanged and
            ' between 1 and 299.
            Dim count As Integer = frm.lvVerifyResults.Nodes.Count
            ' The verifications under way end; no more start and no more rows show.
            Dim until As Date = Now.AddSeconds(2)
            Wait(Function() Now > until)

            Assert.InRange(count, 1, 299)
            Assert.Equal(count, frm.lvVerifyResults.Nodes.Count)
            Assert.Equal({True, False, True, True}, {frm.tbStart.Enabled, frm.tbStop.Enabled, frm.tbReset.Enabled, frm.tbSettings.Enabled})
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.ProgressBarStatusBar.Visibility)
            Dim events = Rows(frm.lvEvents).Select(Function(r) r(1)).ToArray()
            ' The third event row is the stop notice, and the finished event never comes.
            Assert.Equal("Stopping Threads...", events(2))
            Assert.DoesNotContain("Verify Process Finished...", events)
            Assert.Equal("Emails: 300", frm.sbPanel1.Caption)

            ViewerJobTests.Press(frm, frm.tbReset)
            ' Reset empties both lists and VerifyList. The sum is 0 only if all three are empty.
            Assert.Equal(0, frm.lvVerifyResults.Nodes.Count + frm.lvEvents.Nodes.Count + frm.VerifyList.Count)
            Assert.Equal({"Emails: 0", "Checked Emails: 0", "Valid Emails: 0", "Unverified Emails: 0"},
                         {frm.sbPanel1.Caption, frm.sbCheckedEmails.Caption, frm.sbValidEmails.Caption, frm.sbInvalidEmails.Caption})
            Assert.Equal({False, False, False}, {frm.tbStart.Enabled, frm.tbStop.Enabled, frm.tbReset.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub SaveExportAndAutosaveWriteNothingUnregistered()
        Using frm As New frmMain
            Verify(frm, "alice@verify.lan", "nobody@verify.lan")
            ' Each of the three items shows the same refusal, and none opens a file dialog.
            ClickMenu(frm, frm.tbSave, frm.SaveVerifiedEmailsToolStripMenuItem)
            ClickMenu(frm, frm.tbSave, frm.SaveUnverifiedEmailsToolStripMenuItem)
            ClickMenu(frm, frm.tbLogs, frm.ToolStripMenuExportToExcelFormat)

            ' No file dialog opened.
            Assert.Equal(Enumerable.Repeat("The ability to save email results is disabled in the unregistered version.", 3), shown)
            Assert.False(frm.AutoSaveTimer.Enabled)
            ' Autosave would write these files next to the program. Neither exists.
            Assert.False(File.Exists(Path.Combine(Application.StartupPath, "TempValidEmails.txt")))
            Assert.False(File.Exists(Path.Combine(Application.StartupPath, "TempInValidEmails.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub PrintPrintsTheSessionLogTheWhoisTextAndTheResults()
        ' Digits only: the PDF's text would give "ff" or "fi" as one ligature.
        Dim token As String = "p" & (Now.Ticks Mod 10000000000L).ToString("D10")
        Using frm As New frmMain
            ' The first address is refused by the mail host. The second has a domain that whois
            ' does not know.
            Verify(frm, token & "@verify.lan", "carol@" & token & ".lan")
            SelectRow(frm, token & "@verify.lan")
            ' Printed takes a text the printout must hold and the click that prints. The session
            ' log printed for the selected row holds the 550 reply.
            Assert.Contains("S: 550 No such mailbox: " & token, DialogJobTests.Printed("RCPT TO:<" & token, Sub() ClickMenu(frm, frm.tbPrint, frm.ToolStripMenuItem1)))
            ' Tab 1 is the whois pane: selecting a row there runs a whois lookup.
            AllControls(frm.panelContainer1).OfType(Of TabControl)().Single().SelectedIndex = 1
            SelectRow(frm, "carol@" & token & ".lan")
            ' The whois reply names the domain in upper case.
            Assert.Contains("No match for", DialogJobTests.Printed(token.ToUpperInvariant() & ".LAN", Sub() ClickMenu(frm, frm.tbPrint, frm.ToolStripMenuItem2)))
            Dim results As String = DialogJobTests.Printed("carol@" & token, Sub() ClickMenu(frm, frm.tbPrint, frm.PrintVerifyLogToolStripMenuItem))
            Assert.Contains("Email", results)
            Assert.Contains(token & "@verify.lan", results)
            ClickMenu(frm, frm.tbPrint, frm.PrintPreviewVerifyResultsToolStripMenuItem)
            ' The earlier prints added nothing to shown. The preview is closed by ClickMenu and
            ' recorded as preview.
            Assert.Equal({"preview"}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub PrintWithNothingToPrintSaysSo()
        Using frm As New frmMain
            frm.Show()
            ' The order of the items matches the order of the expected texts below.
            For Each item As ToolStripMenuItem In {frm.ToolStripMenuItem1, frm.ToolStripMenuItem2, frm.PrintVerifyLogToolStripMenuItem, frm.PrintPreviewVerifyResultsToolStripMenuItem}
                ClickMenu(frm, frm.tbPrint, item)
            Next

            Assert.Equal({"No information to print!", "No information to print!", "There are no results to print!", "There are no results to print!"}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAResultShowsItsSmtpSessionAndOnTheWhoisPaneItsWhois()
        Using frm As New frmMain
            Verify(frm, "nobody@verify.lan", "carol@nowhere.lan")
            ' Clearing the whois text shows that selecting on the SMTP pane leaves it untouched.
            frm.txtWhoisInfo.Text = ""
            SelectRow(frm, "nobody@verify.lan")
            Assert.Contains("S: 550 No such mailbox: nobody@verify.lan", frm.txtDebug.Text)
            ' The SMTP pane is the active one: no whois lookup.
            Assert.Equal("", frm.txtWhoisInfo.Text)

            AllControls(frm.panelContainer1).OfType(Of TabControl)().Single().SelectedIndex = 1
            SelectRow(frm, "carol@nowhere.lan")
            ' Here txtDebug holds the selected row's whole session log, not just a part of it.
            Assert.Equal(frm.VerifyList.Single(Function(r) r.EmailAddress = "carol@nowhere.lan").SessionLog, frm.txtDebug.Text)
            Assert.Equal("No match for ""NOWHERE.LAN"".", frm.txtWhoisInfo.Text.Trim())
            SelectRow(frm, "nobody@verify.lan")
            ' Going back to the verify.lan row on the whois pane shows that domain's whois record.
            Assert.Contains("Domain Name: VERIFY.LAN", frm.txtWhoisInfo.Text)
        End Using
    End Sub

End Class
