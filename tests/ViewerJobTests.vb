Imports Verify_Net_Test

''' <summary>The log viewer that the main window's Logs menu opens, on the results of a run
''' against the stand-in mail host or on a chosen CSV file, and what its tool bar does.</summary>
<Collection("MailHost")>
Public Class ViewerJobTests
    Implements IDisposable

    ' The main window keeps its settings under this name, the viewer under the program's title.
    Private ReadOnly putBack() As Action = {Keep("PowerEmailVerifier"), Keep("VerifyNetTest")}
    Private ReadOnly dns As String = Environment.GetEnvironmentVariable("EASENDMAIL_DNS")
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        ' The tips dialog is modal: it stays shut while a test shows the main window.
        SaveSetting("PowerEmailVerifier", "Settings", "ShowTips", "False")
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", MailHostFixture.DnsAddress)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Array.ForEach(putBack, Sub(a) a())
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", dns)
        Directory.Delete(dir, True)
        File.Delete(Path.Combine(Application.StartupPath, "templog.txt"))
    End Sub

    ''' <summary>The settings of the app as they are now; the action puts them back so.</summary>
    Friend Shared Function Keep(app As String) As Action
        Dim before As String(,) = GetAllSettings(app, "Settings")
        Return Sub()
                   If GetAllSettings(app, "Settings") IsNot Nothing Then DeleteSetting(app, "Settings")
                   For i As Integer = 0 To If(before Is Nothing, -1, before.GetUpperBound(0))
                       SaveSetting(app, "Settings", before(i, 0), before(i, 1))
                   Next
               End Sub
    End Function

    ''' <summary>Clicks the item's button or menu entry in the window, as the user does.</summary>
    Friend Shared Sub Press(window As Control, item As DevExpress.XtraBars.BarItem)
        Dim links As Func(Of IEnumerable, IEnumerable(Of ToolStripItem)) = Nothing
        links = Function(items) items.Cast(Of ToolStripItem)().SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, links(CType(i, ToolStripDropDownItem).DropDownItems), {})))
        VerifyJobTests.AllControls(window).OfType(Of ToolStrip)().SelectMany(Function(s) links(s.Items)).First(Function(l) l.Text = item.Caption And l.ToolTipText = item.Hint).PerformClick()
    End Sub

    ''' <summary>Runs act; the common dialog or preview it opens is set up by answer, then
    ''' accepted or closed. A dialog closed before may still show as visible: it is passed by.</summary>
    Friend Shared Sub Accept(act As Action, Optional answer As Action(Of Form) = Nothing)
        Dim before() As Form = Application.OpenForms.Cast(Of Form)().ToArray()
        Using wait As New Timer With {.Interval = 100}
            AddHandler wait.Tick, Sub()
                                      Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible And Not before.Contains(f) And (f.GetType().Name = "DialogForm" Or TypeOf f Is PrintPreviewDialog))
                                      If dlg Is Nothing Then Return
                                      wait.Stop()
                                      VerifyJobTests.Listed(dlg)
                                      If answer IsNot Nothing Then answer(dlg)
                                      If dlg.AcceptButton Is Nothing Then dlg.Close() Else dlg.AcceptButton.PerformClick()
                                  End Sub
            wait.Start()
            act()
        End Using
    End Sub

    ''' <summary>The box of a file dialog that takes the file's name.</summary>
    Private Shared Function FileName(dlg As Form) As ComboBox
        Return VerifyJobTests.AllControls(dlg).OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    ''' <summary>Runs open and, once the form T that it opens shows, use on it; then closes it.</summary>
    Friend Shared Sub InForm(Of T As Form)(open As Action, use As Action(Of T))
        Dim failure As Exception = Nothing
        Using wait As New Timer With {.Interval = 100}
            AddHandler wait.Tick, Sub()
                                      Dim form As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                      If form Is Nothing Then Return
                                      wait.Stop()
                                      ' An exception here would end in Mono's exception dialog.
                                      Try
                                          use(form)
                                      Catch ex As Exception
                                          failure = ex
                                      End Try
                                      form.Close()
                                  End Sub
            wait.Start()
            open()
        End Using
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>Opens the Logs menu's item and runs use on the viewer it opens, then closes it.
    ''' Returns the texts of the message boxes shown.</summary>
    Private Shared Function InViewer(frm As frmMain, item As ToolStripMenuItem, use As Action(Of CSVLogViewer)) As String()
        Dim open As Action = Sub()
                                 Press(frm, frm.tbLogs)
                                 item.PerformClick()
                             End Sub
        Return EmailListUtilityTests.Messages(Sub() InForm(Of frmCSV_Viewer)(open, Sub(v) use(v.CsvLogViewer1)))
    End Function

    <Fact>
    Public Sub ViewCurrentResultsShowsTheFinishedRowsToEdit()
        Using frm As New frmMain
            frm.Show()
            Assert.Equal({"No results to view!,"}, InViewer(frm, frm.mnuViewCurrentVerifiedResults, Sub(v) Assert.True(False, "a viewer opened")))
            VerifyJobTests.Verify(frm, "alice@verify.lan", "nobody@verify.lan")
            ' A server's reply may hold commas and quotes.
            frm.VerifyList.Single(Function(r) r.EmailAddress = "nobody@verify.lan").Comments = "550 ""nobody"": no such user, sorry"

            InViewer(frm, frm.mnuViewCurrentVerifiedResults,
                     Sub(v)
                         Dim box As RichTextBox = v.txtTextMessage
                         ' Numbered columns, a rule, then the file's lines: its header and the rows.
                         Dim lines() As String = box.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                         Assert.Equal(5, lines.Length)
                         Assert.Matches("^Email +\| Status ", lines(2))
                         Assert.Matches("^alice@verify\.lan +\| VALID +\| 250 .+\| localhost ", lines(3))
                         Assert.Matches("^nobody@verify\.lan +\| IN-VALID +\| 550 ""nobody"": no such user, sorry +\| localhost ", lines(4))

                         Press(v, v.tbFindReplace)
                         Using find As FindNote = Application.OpenForms.OfType(Of FindNote)().Single()
                             find.txtFind.Text = "nobody"
                             find.txtReplace.Text = "somebody"
                             find.cmdReplaceAll.PerformClick()
                             find.txtFind.Text = "alice@verify.lan"
                             find.cmdFindNext.PerformClick()
                         End Using
                         Dim replaced As String = box.Text
                         Assert.Contains("somebody@verify.lan", replaced)
                         Press(v, v.tbCopyText)
                         Assert.Equal("alice@verify.lan", Clipboard.GetText())
                         Press(v, v.tbCut)
                         Assert.DoesNotContain("alice", box.Text)
                         Press(v, v.tbPaste)
                         Assert.Equal(replaced, box.Text)
                         box.Select(replaced.IndexOf("somebody"), 4)
                         Press(v, v.tbDeleteText)
                         Assert.Contains(vbLf & "body@verify.lan", box.Text)
                         Press(v, v.tbSelectAll)
                         Assert.Equal(box.Text, box.SelectedText)

                         Accept(Sub() Press(v, v.tbSelectFont),
                                Sub(dlg)
                                    Dim sizes As ListBox = VerifyJobTests.AllControls(dlg).OfType(Of ListBox)().First(Function(l) l.FindStringExact("72") >= 0)
                                    sizes.SelectedIndex = sizes.FindStringExact("14")
                                End Sub)
                         Assert.Equal(14, box.SelectionFont.Size)

                         ' Mono's RichTextBox undoes wrongly and can throw from its undo list: undo
                         ' and redo leave the viewer open.
                         For i As Integer = 1 To 10
                             Press(v, v.tbUndo)
                         Next
                         Press(v, v.tbRedo)
                         Press(v, v.tbRedo)
                         Assert.True(v.Visible)
                     End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ViewPreviousResultsOpensAChosenCsvAndSavesIt()
        Dim csv As String = Path.Combine(dir, "Session Log 1-2 2026 10-00-00.csv")
        File.WriteAllLines(csv, {"Email,Status,Comments,MX Server,Time Finished", "bob@verify.lan,VALID,250 Sender OK,localhost,10:00:00"})
        Dim saved As String = Path.Combine(dir, "results.rtf")
        Using frm As New frmMain
            frm.Show()
            Dim said As String() = InViewer(frm, frm.ViewPreviouslySavedVerifiedResults,
                     Sub(v)
                         Assert.Equal("", v.txtTextMessage.Text)
                         Accept(Sub() Press(v, v.tbOpen), Sub(dlg) FileName(dlg).Text = csv)
                         Assert.Matches("bob@verify\.lan +\| VALID +\| 250 Sender OK +\| localhost ", v.txtTextMessage.Text)

                         ' Save As and Save write the text to the name chosen, given in Windows' form.
                         ' Mono's file dialog can hang on an OK while it still draws the pictures of a folder.
                         v.dlgSave.InitialDirectory = dir
                         Accept(Sub() Press(v, v.mnuSaveAs), Sub(dlg) FileName(dlg).Text = dir & "\results.rtf")
                         Assert.Contains("bob@verify.lan", File.ReadAllText(saved))
                         v.txtTextMessage.Select(0, 0)
                         v.txtTextMessage.SelectedText = "checked "
                         Press(v, v.mnuSave)
                         Assert.Contains("checked ", File.ReadAllText(saved))

                         ' A cancelled Open, or a file that can't be opened, leaves the text as it is.
                         Using lock As New FileStream(csv, FileMode.Open, FileAccess.Read, FileShare.None)
                             Accept(Sub() Press(v, v.tbOpen), Sub(dlg) FileName(dlg).Text = csv)
                         End Using
                         ' Without its OK button the dialog is closed, as Cancel does.
                         Accept(Sub() Press(v, v.tbOpen), Sub(dlg) dlg.AcceptButton = Nothing)
                         Assert.StartsWith("checked ", v.txtTextMessage.Text)
                     End Sub)
            ' The error that kept the file shut is told.
            Assert.Contains(said, Function(m) m.Contains(csv))
        End Using
    End Sub

    <Fact>
    Public Sub ThePrintMenuSetsUpPreviewsAndPrintsTheText()
        ' Digits only: pdftotext drops ligatures such as "ff" from a printed token.
        Dim token As String = CStr(Now.Ticks)
        Using frm As New frmMain
            frm.Show()
            InViewer(frm, frm.ViewPreviouslySavedVerifiedResults,
                     Sub(v)
                         v.txtTextMessage.Text = token & vbCrLf & "bob@verify.lan   | VALID"
                         Accept(Sub() Press(v, v.mnuCustomize), Sub(dlg) VerifyJobTests.AllControls(dlg).OfType(Of RadioButton)().First(Function(r) r.Name = "radio_landscape").Checked = True)
                         Dim pages As New List(Of Boolean)
                         AddHandler v.PrintDocument1.PrintPage, Sub(s, e) pages.Add(e.PageSettings.Landscape)
                         ' The preview draws its pages once it shows.
                         Accept(Sub() Press(v, v.mnuPrintPreview), Sub(dlg) VerifyJobTests.Wait(Function() pages.Count > 0))
                         Assert.Equal({True}, pages)
                         Assert.Contains("bob@verify.lan", DialogJobTests.Printed(token, Sub() Accept(Sub() Press(v, v.mnuPrint))))
                     End Sub)
        End Using
    End Sub

End Class
