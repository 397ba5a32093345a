Imports Verify_Net_Test

''' <summary>Importing each record type through tbImport and frmImport, and the word and domain
''' exclude lists (tbExclude, frmExcludeLists) that the import applies.</summary>
Public Class ImportJobTests
    Implements IDisposable

    ' The lists lie beside the program and their switches in the settings: each test starts
    ' without them and puts back what was there.
    Private Shared ReadOnly Lists() As String = {Path.Combine(Application.StartupPath, "rwords.txt"), Path.Combine(Application.StartupPath, "rdomains.txt")}
    ''' <summary>
    ''' Switches(i) pairs with Lists(i): index 0 is the word list, index 1 the domain list.
    ''' </summary>
    Private Shared ReadOnly Switches() As String = {"UseWordExcludeList", "UseDomainExcludeList"}
    ''' <summary>
    ''' Raw bytes of each list file as it was, Nothing when the file did not exist.
    ''' </summary>
    Private ReadOnly savedLists As Byte()() = New Byte(1)() {}
    ''' <summary>
    ''' Each switch's saved value, Nothing when the setting was absent.
    ''' </summary>
    Private ReadOnly savedSwitches(1) As String
    ''' <summary>
    ''' GetTempFileName creates the file; it is the import source that Import rewrites, and Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly list As String = Path.GetTempFileName()
    ' What the input boxes are given, in turn, and the texts of the message boxes shown.
    Private ReadOnly typed As New Queue(Of String)
    ''' <summary>
    ''' Filled in order by Click's answers, so tests compare whole sequences.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)

    Public Sub New()
        ' GetAllSettings gives Nothing for an empty section; the bound of -1 then skips the inner
        ' loop.
        Dim present As String(,) = GetAllSettings("PowerEmailVerifier", "Settings")
        For i As Integer = 0 To 1
            ' Each list is kept in memory and deleted, so every test starts without it.
            If File.Exists(Lists(i)) Then savedLists(i) = File.ReadAllBytes(Lists(i)) : File.Delete(Lists(i))
            For j As Integer = 0 To If(present Is Nothing, -1, present.GetUpperBound(0))
                ' A present switch is kept and deleted, so it reads as unset during the test.
                If present(j, 0) = Switches(i) Then savedSwitches(i) = present(j, 1) : DeleteSetting("PowerEmailVerifier", "Settings", Switches(i))
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Any list file a test wrote is removed before the saved bytes go back.
        File.Delete(list)
        Dim present As String(,) = GetAllSettings("PowerEmailVerifier", "Settings")
        For i As Integer = 0 To 1
            ' File.Delete does not fail on a missing file, so this runs whether or not the test
            ' wrote a list.
            File.Delete(Lists(i))
            If savedLists(i) IsNot Nothing Then File.WriteAllBytes(Lists(i), savedLists(i))
            If savedSwitches(i) IsNot Nothing Then
                ' A switch absent before but created by the test is deleted, and only when
                ' present, since DeleteSetting fails on a missing key.
                SaveSetting("PowerEmailVerifier", "Settings", Switches(i), savedSwitches(i))
            ElseIf present IsNot Nothing AndAlso Enumerable.Range(0, present.GetLength(0)).Any(Function(j) present(j, 0) = Switches(i)) Then
                DeleteSetting("PowerEmailVerifier", "Settings", Switches(i))
            End If
        Next
    End Sub

    ''' <summary>Clicks the item's toolbar button, as the user does, and answers each window that
    ''' opens meanwhile once: the file dialog takes the file that is set, an input box the next
    ''' typed text, a message box Yes; any other goes to answer. Answers run after the tick, so
    ''' that the timer ticks again for the dialogs they open.</summary>
    Private Sub Click(frm As frmMain, item As DevExpress.XtraBars.BarItem, Optional answer As Action(Of Form) = Nothing)
        ' Each window is answered once, though it stays visible over many ticks.
        Dim seen As New HashSet(Of Form)
        Dim failure As Exception = Nothing
        Dim reply As Action(Of Form) = Sub(dlg)
                                           ' An exception here would end in Mono's exception dialog; it is thrown once the button's work is done.
                                           Try
                                               ' The file dialog accepts whatever FileName was set
                                               ' on the dialog before it opened; Import sets it.
                                               If dlg.GetType().Name = "DialogForm" Then
                                                   VerifyJobTests.Listed(dlg)
                                                   dlg.AcceptButton.PerformClick()
                                               ElseIf dlg.GetType().Name = "MessageBoxForm" Then
                                                   shown.Add(CStr(dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)))
                                                   ' Setting DialogResult on a modal box closes it with
                                                   ' Yes.
                                                   dlg.DialogResult = DialogResult.Yes
                                               ElseIf dlg.GetType() Is GetType(Form) Then
                                                   ' Single throws unless there is exactly one TextBox,
                                                   ' and Dequeue throws when nothing is left to type;
                                                   ' either lands in the Catch.
                                                   VerifyJobTests.AllControls(dlg).OfType(Of TextBox)().Single().Text = typed.Dequeue()
                                                   dlg.AcceptButton.PerformClick()
                                               Else
                                                   answer(dlg)
                                               End If
                                           Catch ex As Exception
                                               ' Only the first failure is kept; closing the window
                                               ' ends its modal loop so that Press can return.
                                               If failure Is Nothing Then failure = ex
                                               dlg.Close()
                                           End Try
                                       End Sub
        Using watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick, Sub()
                                       For Each dlg As Form In Application.OpenForms.Cast(Of Form)()
                                           ' seen.Add comes last, so the main window and hidden
                                           ' forms are never recorded; BeginInvoke posts the
                                           ' answer to run after this tick handler returns.
                                           If dlg IsNot frm AndAlso dlg.Visible AndAlso seen.Add(dlg) Then dlg.BeginInvoke(reply, dlg)
                                       Next
                                   End Sub
            watch.Start()
            ' Press blocks while modal windows are open, and the timer keeps ticking in their
            ' loops.
            ViewerJobTests.Press(frm, item)
        End Using
        ' Rethrown only after Press has returned and the timer is disposed.
        If failure IsNot Nothing Then Throw New Exception("answering a dialog failed", failure)
    End Sub

    ''' <summary>Imports the lines through tbImport: once setUp has set frmImport, its button (Load List
    ''' unless named) is clicked.</summary>
    Private Sub Import(frm As frmMain, lines As String(), setUp As Action(Of frmImport), Optional button As String = "cmdImport")
        ' The import source is rewritten on each call, so a second Import in one test replaces the
        ' earlier lines.
        File.WriteAllLines(list, lines)
        frm.OpenFileDialog1.FileName = list
        Click(frm, frm.tbImport, Sub(dlg)
                                     setUp(CType(dlg, frmImport))
                                     ' Find searches nested containers; Single requires exactly
                                     ' one control with that name.
                                     CType(dlg.Controls.Find(button, True).Single(), Button).PerformClick()
                                 End Sub)
    End Sub

    Private Shared Function Addresses(frm As frmMain) As String()
        Return frm.VerifyList.Select(Function(r) r.EmailAddress).ToArray()
    End Function

    ''' <summary>
    ''' fileType is the index chosen in lstFileType: 2 for plain text, 3 for mail list records.
    ''' </summary>
    <Theory>
    <InlineData(2, "Hello alice@verify.lan and bob@verify.lan|no address here|carol@other.com")>
    <InlineData(3, "Alice Smith <alice@verify.lan>|""Bob"" bob@verify.lan|<carol@other.com>")>
    Public Sub ImportTakesTheAddressesOutOfTextAndMailListRecords(fileType As Integer, text As String)
        Using frm As New frmMain
            frm.Show()
            ' The "|" in each row separates the file's lines.
            Import(frm, text.Split("|"c), Sub(dlg) dlg.lstFileType.SelectedIndex = fileType)

            Assert.Equal({"alice@verify.lan", "bob@verify.lan", "carol@other.com"}, Addresses(frm))
            Assert.Equal("Emails: 3", frm.sbPanel1.Caption)
            Assert.True(frm.tbStart.Enabled)
            ' Plain text keeps only the addresses; a mail list keeps each line.
            Assert.Equal(If(fileType = 2, "alice@verify.lan", "Alice Smith <alice@verify.lan>"), frm.VerifyList(0).RawAddressRecord)
        End Using
    End Sub

    <Fact>
    Public Sub ThePlainTextPreviewShowsTheFirstTenAddresses()
        Dim preview As String() = Nothing
        Using frm As New frmMain
            frm.Show()
            ' Twelve lines with a word before each address.
            Import(frm, Enumerable.Range(1, 12).Select(Function(i) "to user" & i & "@verify.lan").ToArray(),
                   Sub(dlg)
                       dlg.lstFileType.SelectedIndex = 2
                       ' Read while frmImport is open, after choosing plain text fills the
                       ' preview.
                       preview = dlg.lvEmails.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                   End Sub)
            ' All twelve are imported even though the preview stops at ten.
            Assert.Equal(12, frm.VerifyList.Count)
        End Using
        Assert.Equal(Enumerable.Range(1, 10).Select(Function(i) "user" & i & "@verify.lan"), preview)
    End Sub

    ''' <summary>
    ''' Row one is ";" with quotes, the address in column 1 and no names row; row two is "|" without
    ''' quotes, the address in column 2 and a names row.
    ''' </summary>
    <Theory>
    <InlineData(";", True, 1, False)>
    <InlineData("|", False, 2, True)>
    Public Sub ImportSplitsDelimitedRecordsAtTheChosenDelimiterAndTakesTheChosenColumn(delimiter As String, qualified As Boolean, column As Integer, names As Boolean)
        ' A first row of field names has "Email" in the address column.
        Dim lines As String() = {"Email", "alice@verify.lan", "bob@verify.lan"}.Skip(If(names, 0, 1)).Select(Function(address)
                                                                                   Dim fields As New List(Of String) From {"Name", "Town"}
                                                                                   fields.Insert(column, address)
                                                                                   Return String.Join(delimiter, fields.Select(Function(f) If(qualified, """" & f & """", f)))
                                                                               End Function).ToArray()
        Using frm As New frmMain
            frm.Show()
            Import(frm, lines, Sub(dlg)
                                   dlg.lstFileType.SelectedIndex = 1
                                   ' Semicolon has its own option; any other delimiter goes
                                   ' through Other and its text box.
                                   Select Case delimiter
                                       Case ";" : dlg.optSemicolon.Checked = True
                                       Case Else
                                           dlg.optOther.Checked = True
                                           dlg.txtOtherDelimiter.Text = delimiter
                                   End Select
                                   dlg.chkHasTextQualifier.Checked = qualified
                                   dlg.chk1stRowHasNames.Checked = names
                                   ' The column index is zero-based and matches the insert
                                   ' position above.
                                   dlg.lstColumns.SelectedIndex = column
                               End Sub)

            Assert.Equal(delimiter, CStr(frm.Delimiter))
            ' The names row is skipped before comparing when it is present.
            Assert.Equal({"alice@verify.lan", "bob@verify.lan"}, Addresses(frm).Skip(If(names, 1, 0)))
            ' The names row stays in the list but is no address.
            Assert.Equal(names, frm.VerifyList(0).Finished)
            ' The count leaves out the names row although it stays in the list.
            Assert.Equal("Emails: 2", frm.sbPanel1.Caption)
        End Using
    End Sub

    <Fact>
    Public Sub ImportWithNothingToTakeLeavesNothingToStart()
        Using frm As New frmMain
            frm.Show()
            ' Nothing is set, so the dialog's default type imports the single line and Start is
            ' enabled.
            Import(frm, {"alice@verify.lan"}, Sub(dlg) Return)
            Assert.True(frm.tbStart.Enabled)

            ' Cancel in frmImport empties the list that was loaded before.
            Import(frm, {"bob@verify.lan"}, Sub(dlg) Return, "cmdCancel")
            ' The list is emptied by Cancel, not replaced by the new file.
            Assert.Empty(frm.VerifyList)
            Assert.Equal("Emails: 0", frm.sbPanel1.Caption)
            Assert.False(frm.tbStart.Enabled)

            ' Neither line holds an "@" address, so plain text extraction finds nothing.
            Import(frm, {"no address here", "alice at verify.lan"}, Sub(dlg) dlg.lstFileType.SelectedIndex = 2)
            ' The whole sequence is compared, so the earlier imports in this test showed no
            ' message box.
            Assert.Equal({"No valid email addresses could be extracted from the text file!"}, shown)
            Assert.Empty(frm.VerifyList)
            Assert.False(frm.tbStart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ExcludeListsKeepWordsAndDomainsBesideTheProgramAndTheirSwitches()
        Using frm As New frmMain
            frm.Show()
            ' A word given twice in other case is kept once.
            typed.Enqueue("bob") : typed.Enqueue("BOB") : typed.Enqueue("other.com")
            ' The two word clicks take "bob" and "BOB" from the queue, and the domain button on
            ' XtraTabPage3 takes "other.com".
            Click(frm, frm.tbExclude, Sub(dlg)
                                          Dim ex As frmExcludeLists = CType(dlg, frmExcludeLists)
                                          ex.cmdAddWord.PerformClick()
                                          ex.cmdAddWord.PerformClick()
                                          ' Only the word switch is turned on; the domain switch
                                          ' is left as it opened.
                                          ex.chkUseWordExcludeList.Checked = True
                                          ex.XtraTabControl1.SelectedTabPage = ex.XtraTabPage3
                                          ex.SimpleButton6.PerformClick()
                                          ' The lists are checked only after this button ends the
                                          ' dialog.
                                          ex.SimpleButton5.PerformClick()
                                      End Sub)
            Assert.Equal({"bob"}, File.ReadAllLines(Lists(0)))
            Assert.Equal({"other.com"}, File.ReadAllLines(Lists(1)))
            ' Both switches are written, the untouched domain one as "False".
            Assert.Equal("True", GetSetting("PowerEmailVerifier", "Settings", "UseWordExcludeList", ""))
            Assert.Equal("False", GetSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", ""))

            ' Opened again it shows them; Remove takes the selected entry out of the file.
            Dim words, domains As String() : Dim wordSwitch As Boolean
            ' A second Click opens a new frmExcludeLists, which must read the files and settings
            ' back.
            Click(frm, frm.tbExclude, Sub(dlg)
                                          Dim ex As frmExcludeLists = CType(dlg, frmExcludeLists)
                                          words = ex.lvWordExcludeList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                                          domains = ex.lvDomList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                                          wordSwitch = ex.chkUseWordExcludeList.Checked
                                          ' Each removal asks for confirmation; Click answers Yes
                                          ' and records the question, giving the two entries
                                          ' below.
                                          ex.lvWordExcludeList.Items(0).Selected = True
                                          ex.cmdRemoveWord.PerformClick()
                                          ex.XtraTabControl1.SelectedTabPage = ex.XtraTabPage3
                                          ex.lvDomList.Items(0).Selected = True
                                          ex.SimpleButton7.PerformClick()
                                          ex.SimpleButton5.PerformClick()
                                      End Sub)
            Assert.Equal({"bob"}, words)
            Assert.Equal({"other.com"}, domains)
            Assert.True(wordSwitch)
            Assert.Equal({"Are you sure you want to delete this?", "Are you sure you want to delete this?"}, shown)
            ' Both files still exist after the removals, now with no lines.
            Assert.Empty(File.ReadAllLines(Lists(0)))
            Assert.Empty(File.ReadAllLines(Lists(1)))
        End Using
    End Sub

    <Fact>
    Public Sub ExcludeListsSayWhenTheWordFileCannotBeWritten()
        ' Another program holds the file.
        Using frm As New frmMain, held As New FileStream(Lists(0), FileMode.Create, FileAccess.Write, FileShare.None)
            frm.Show()
            typed.Enqueue("bob")
            Click(frm, frm.tbExclude, Sub(dlg)
                                          CType(dlg, frmExcludeLists).cmdAddWord.PerformClick()
                                          ' Whatever step fails to write, exactly one message box
                                          ' is expected, and its text names the word file.
                                          CType(dlg, frmExcludeLists).SimpleButton1.PerformClick()
                                      End Sub)
        End Using
        Assert.Contains("rwords.txt", Assert.Single(shown))
    End Sub

    <Fact>
    Public Sub ImportDropsAddressesOfTheExcludeListsWhoseSwitchIsOn()
        ' Two addresses differ only in the case of "bob", and carol's domain is upper case.
        Dim lines As String() = {"alice@verify.lan", "bob@verify.lan", "Bob@verify.lan", "carol@OTHER.com"}
        ' The domain list alone, without a word list.
        File.WriteAllLines(Lists(1), {"other.com"})
        ' Only the domain switch is on.
        SaveSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", "True")
        Using frm As New frmMain
            frm.Show()
            Import(frm, lines, Sub(dlg) Return)
            ' The domain list matches "OTHER.com" despite the case, so carol is dropped.
            Assert.Equal({"alice@verify.lan", "bob@verify.lan", "Bob@verify.lan"}, Addresses(frm))
            Assert.Equal("Emails: 3", frm.sbPanel1.Caption)

            ' Words match in their case; a list whose switch is off drops nothing.
            File.WriteAllLines(Lists(0), {"bob"})
            SaveSetting("PowerEmailVerifier", "Settings", "UseWordExcludeList", "True")
            ' The domain switch is now off, so carol is kept.
            SaveSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", "False")
            ' The same lines again; the result below holds three addresses, so this import
            ' replaces the earlier list.
            Import(frm, lines, Sub(dlg) Return)
            ' "bob" is dropped and "Bob" kept, so the word match is case-sensitive.
            Assert.Equal({"alice@verify.lan", "Bob@verify.lan", "carol@OTHER.com"}, Addresses(frm))
        End Using
    End Sub

End Class
