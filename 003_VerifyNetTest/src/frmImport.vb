' Lets the user say how the raw records already loaded into the main form's VerifyList are laid
' out: one address per line, delimited, plain text or mail-list format. It previews up to ten
' records under those settings and writes the chosen settings back to the main form. Every control
' change ends in LoadRecords, which rebuilds the lvEmails preview from VerifyList using the
' current file type, delimiter, qualifier and header choices. Import copies the settings through
' ImportList, while Cancel empties VerifyList instead, and either way the close is intercepted so
' the form fades out first. Option Compare Text makes this file's = and <> string tests
' case-insensitive.
Option Compare Text

Imports VM = Verify_Net_Test.modMain

Public Class frmImport
    ''' <summary>
    ''' The main form whose VerifyList is previewed and whose import settings are written; it must
    ''' be assigned before the form loads, because Load already calls LoadRecords.
    ''' </summary>
    Public frm As frmMain
    ''' <summary>
    ''' Drives the fade-out; being a System.Timers.Timer, it gets SynchronizingObject in FormClosing
    ''' so its ticks run on the form's thread.
    ''' </summary>
    Private WithEvents Timer As New System.Timers.Timer
    ''' <summary>
    ''' Stays False until the fade finishes; while False, every close request is cancelled and
    ''' turned into a fade.
    ''' </summary>
    Private blnClose As Boolean = False

    ''' <summary>
    ''' Lowers opacity by 0.1 per tick; from full opacity it drops below 0.05 after about ten ticks,
    ''' roughly 600 ms at the 60 ms interval, then sets blnClose before calling Close so FormClosing
    ''' lets this second close through.
    ''' </summary>
    Private Sub Timer_Elapsed(ByVal sender As Object, _
      ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        Me.Opacity = Me.Opacity - 0.1
        If Me.Opacity < 0.05 Then
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The first close request is cancelled and starts the fade timer; SynchronizingObject = Me
    ''' marshals each Elapsed tick onto the form's thread, so Opacity and Close are touched from the
    ''' UI thread.
    ''' </summary>
    Private Sub frmImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If Not blnClose Then
            e.Cancel = True
            Timer.Interval = 60
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the dialog's choices onto the main form and closes. An index outside 0 to 3 leaves
    ''' ImportFileRecType as it was, and if no delimiter option is checked, Delimiter keeps its
    ''' earlier value.
    ''' </summary>
    Private Sub ImportList()
        On Error Resume Next

        Select Case lstFileType.SelectedIndex
            Case 0
                frm.ImportFileRecType = frmMain.RecordType.ONE_ADDRESS_PER_LINE
            Case 1
                frm.ImportFileRecType = frmMain.RecordType.DELIMITED
            Case 2
                frm.ImportFileRecType = frmMain.RecordType.PLAIN_TEXT
            Case 3
                frm.ImportFileRecType = frmMain.RecordType.MAIL_LIST_FORMAT
        End Select

        frm.TextQualifier = txtQualifier.Text
        frm.FirstRowContainsFeildNames = chk1stRowHasNames.Checked

        If optComma.Checked Then frm.Delimiter = ","
        If optSemicolon.Checked Then frm.Delimiter = ";"
        If optTab.Checked Then frm.Delimiter = vbTab
        If optOther.Checked Then frm.Delimiter = txtOtherDelimiter.Text

        ' With one listed column or none the address is taken from column 0; e.g. a single-field
        ' delimited file yields one Column 1 entry and index 0.
        If lstColumns.Items.Count > 1 Then
            frm.VerifyColumnIndex = lstColumns.SelectedIndex
        Else
            frm.VerifyColumnIndex = 0
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes the checked list act as a single choice: every box is cleared and only the clicked row
    ''' is checked. CheckState.Checked converts to True here; a SelectedIndex of -1 throws and the
    ''' Catch ignores it.
    ''' </summary>
    Private Sub lstFileType_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFileType.MouseUp
        Try
            Dim x As Short
            For x = 0 To lstFileType.Items.Count - 1 Step 1
                lstFileType.SetItemChecked(x, False)
            Next
            lstFileType.SetItemChecked(lstFileType.SelectedIndex, CheckState.Checked)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Turning the qualifier on defaults it to a double quote, and turning it off clears it.
    ''' Changing the text also raises txtQualifier_TextChanged, so the preview is reloaded there as
    ''' well as by the call below.
    ''' </summary>
    Private Sub chkHasTextQualifier_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHasTextQualifier.CheckedChanged
        On Error Resume Next
        If chkHasTextQualifier.Checked Then
            txtQualifier.Enabled = True
            txtQualifier.Text = """"
        Else
            txtQualifier.Enabled = False
            txtQualifier.Text = ""
        End If
        Call LoadRecords()
    End Sub

    Private Sub optOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOther.CheckedChanged, txtOtherDelimiter.TextChanged
        On Error Resume Next
        If optOther.Checked Then
            txtOtherDelimiter.Enabled = True
        Else
            txtOtherDelimiter.Enabled = False
            txtOtherDelimiter.Text = ""
        End If
        ' Cleared so LoadRecords rebuilds the column choices for the new delimiter. The handler
        ' runs both for the option that gains the check and for the one that loses it, and for
        ' each change of the typed delimiter.
        lstColumns.Items.Clear()
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Enables only the option groups that matter for the chosen file type and resets the rest,
    ''' then refreshes the groups and reloads the preview. Clearing lstColumns forces the column
    ''' list to be rebuilt when the delimited type is chosen again.
    ''' </summary>
    Private Sub lstFileType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFileType.SelectedIndexChanged
        On Error Resume Next
        Select Case lstFileType.SelectedIndex
            Case 0 '// one addy per line
                chk1stRowHasNames.Enabled = False
                chk1stRowHasNames.Checked = False
                lblFirstRowHasFieldNames.Enabled = False
                grpTextQualifiers.Enabled = True
                grpDelimiters.Enabled = False
                txtOtherDelimiter.Text = ""
                ' The qualifier text is preset to a quote but left unchecked, so LoadRecords does
                ' not strip it until the user ticks the box.
                chkHasTextQualifier.Checked = False
                txtQualifier.Text = """"
                lstColumns.Items.Clear()
                grpAddressField.Enabled = False
                lvEmails.Columns.Item(0).Text = "Email Address"
            Case 1 '// delimited
                chk1stRowHasNames.Enabled = True
                lblFirstRowHasFieldNames.Enabled = True
                grpTextQualifiers.Enabled = True
                grpDelimiters.Enabled = True
                grpAddressField.Enabled = True
                ' For the delimited type the preview is loaded here and once more after the
                ' Select.
                Call LoadRecords()
            Case Else '// plain text || mail list format
                chk1stRowHasNames.Checked = False
                lblFirstRowHasFieldNames.Enabled = False
                chkHasTextQualifier.Checked = False
                chk1stRowHasNames.Enabled = False
                grpTextQualifiers.Enabled = False
                grpDelimiters.Enabled = False
                txtOtherDelimiter.Text = ""
                txtQualifier.Text = ""
                lstColumns.Items.Clear()
                grpAddressField.Enabled = False
                lvEmails.Columns(0).Text = "Email Address"
        End Select
        grpAddressField.Refresh()
        grpDelimiters.Refresh()
        grpTextQualifiers.Refresh()
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged, which configures the controls for the
    ''' one-address-per-line type before the explicit check and preview load.
    ''' </summary>
    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        lstFileType.SelectedIndex = 0
        lstFileType.SetItemChecked(lstFileType.SelectedIndex, CheckState.Checked)
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Rebuilds the lvEmails preview from the first records of VerifyList under the current
    ''' settings. When VerifyList is empty the existing preview is left untouched. Each case stops
    ''' once VerifyList runs out, so a list of three records gives at most three rows in the
    ''' per-record cases.
    ''' </summary>
    Private Sub LoadRecords()
        On Error Resume Next
        Dim strRecord As String = ""
        Dim recColWidth As Integer

        If frm.VerifyList.Count = 0 Then Exit Sub

        lvEmails.Items.Clear()
        Dim x, y As Integer
        Select Case lstFileType.SelectedIndex
            Case 0 '// one addy per line
                lvEmails.Columns.Clear()
                ' One column spanning the view, 25 pixels narrower than the control.
                recColWidth = lvEmails.Width - 25
                lvEmails.Columns.Add("Email Address", recColWidth, HorizontalAlignment.Left)
                For x = 0 To 9
                    Dim lvwItem As New System.Windows.Forms.ListViewItem
                    If chkHasTextQualifier.Checked = True Then
                        ' Replace with a Count equal to the record length removes every occurrence
                        ' of the qualifier, compared case-insensitively.
                        lvwItem.Text = Replace(frm.VerifyList(x).RawAddressRecord, txtQualifier.Text, "", , frm.VerifyList(x).RawAddressRecord.Length, CompareMethod.Text)
                    Else
                        lvwItem.Text = frm.VerifyList(x).RawAddressRecord
                    End If
                    lvEmails.Items.Add(lvwItem)
                    If frm.VerifyList.Count = x + 1 Then Exit Sub
                Next
            Case 1 '// delemited
                Dim arrItems() As String
                Dim delim As String = ""

                lvEmails.Columns.Clear()

                If optComma.Checked Then delim = ","
                If optSemicolon.Checked Then delim = ";"
                If optTab.Checked Then delim = vbTab
                If optOther.Checked Then delim = txtOtherDelimiter.Text

                ' The column layout comes from the first record only. If the delimiter is empty,
                ' Split returns the whole record as one field, giving a single column.
                arrItems = Split(frm.VerifyList(0).RawAddressRecord, delim)
                ' lstColumns is refilled only after a delimiter or file-type handler has cleared
                ' it, so the user's chosen column survives header and qualifier changes.
                If lstColumns.Items.Count = 0 Then
                    For y = 1 To arrItems.Length
                        lstColumns.Items.Add("Column " & y.ToString)
                    Next
                    lstColumns.SelectedIndex = 0
                End If

                ' The / gives a Double that is rounded into the Integer; e.g. a 400-pixel view
                ' with 3 fields gives 133.33 - 5, stored as 128.
                recColWidth = (lvEmails.Width / arrItems.Length) - 5

                For x = 0 To arrItems.Length - 1
                    If chk1stRowHasNames.Checked Then
                        ' The header text is also stored as the column Name, which
                        ' lstColumns_SelectedIndexChanged uses to restore headers.
                        lvEmails.Columns.Add(arrItems(x), recColWidth, HorizontalAlignment.Left).Name = arrItems(x)
                    Else
                        lvEmails.Columns.Add("Column " & x + 1, recColWidth, HorizontalAlignment.Left)
                    End If
                    ' Marks the column chosen in lstColumns as the address column.
                    lvEmails.Columns(lstColumns.SelectedIndex).Text = "Email Address"
                Next

                For x = 0 To 9
                    Dim lvwItem As New System.Windows.Forms.ListViewItem()
                    ' When the first row holds field names it becomes the headers and is skipped
                    ' here, so at most nine data rows are shown, and none when it is the only row.
                    If chk1stRowHasNames.Checked And x = 0 Then
                        If frm.VerifyList.Count = 1 Then Exit Sub
                        Continue For
                    End If

                    If chkHasTextQualifier.Checked = True Then
                        ' All qualifier characters are removed before splitting; then the first
                        ' field becomes the item text and the remaining fields its subitems.
                        arrItems = Split(Replace(frm.VerifyList(x).RawAddressRecord, txtQualifier.Text, "", , frm.VerifyList(x).RawAddressRecord.Length, CompareMethod.Text), delim, , CompareMethod.Text)
                        lvwItem.Text = arrItems(0)
                        If arrItems.Length > 1 Then
                            Dim z As Integer
                            For z = 1 To arrItems.Length - 1
                                lvwItem.SubItems.Add(arrItems(z))
                            Next
                        End If
                    Else
                        arrItems = Split(frm.VerifyList(x).RawAddressRecord, delim)
                        lvwItem.Text = arrItems(0)
                        If arrItems.Length > 1 Then
                            Dim z As Integer
                            For z = 1 To arrItems.Length - 1
                                lvwItem.SubItems.Add(arrItems(z))
                            Next
                        End If
                    End If
                    lvEmails.Items.Add(lvwItem)
                    If frm.VerifyList.Count = x + 1 Then Exit Sub
                Next
            Case 2 '// plain text (if one exists, or more addys on the same line, load them)
                '// if a record has more than one email address, add them to the list
                For x = 0 To frm.VerifyList.Count - 1
                    ' Each record is split on single spaces and every token IsEMailAddress accepts
                    ' is shown, so one line can contribute several rows. Scanning continues
                    ' through the records until ten rows are shown or the list ends.
                    Dim arrRecords() As String = Split(frm.VerifyList(x).RawAddressRecord, " ", , CompareMethod.Text)
                    For y = 0 To arrRecords.Length - 1
                        If VM.IsEMailAddress(arrRecords(y), "") Then
                            Dim lvwItem2 As New System.Windows.Forms.ListViewItem()
                            lvwItem2.Text = arrRecords(y)
                            lvEmails.Items.Add(lvwItem2)
                            If lvEmails.Items.Count >= 10 Then
                                Exit Sub
                            End If
                        End If
                    Next y
                    If frm.VerifyList.Count = x + 1 Then Exit Sub
                Next
            Case 3 '// MAIL_LIST_FORMAT
                For x = 0 To 9
                    Dim lvwItem As New System.Windows.Forms.ListViewItem
                    ' An empty result from GetEmailFromMailListRecord is shown as an Invalid Mail
                    ' List Format row rather than dropped.
                    strRecord = VM.GetEmailFromMailListRecord(frm.VerifyList(x).RawAddressRecord)
                    If strRecord <> "" Then
                        lvwItem.Text = strRecord
                    Else
                        lvwItem.Text = "Invalid Mail List Format"
                    End If
                    lvEmails.Items.Add(lvwItem)
                    If frm.VerifyList.Count = x + 1 Then Exit Sub
                Next
        End Select
    End Sub

    Private Sub txtQualifier_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualifier.TextChanged
        LoadRecords()
    End Sub

    Private Sub chk1stRowHasNames_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk1stRowHasNames.CheckedChanged
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Each built-in delimiter change clears lstColumns so the column choices are rebuilt from the
    ''' new split.
    ''' </summary>
    Private Sub optTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTab.CheckedChanged
        lstColumns.Items.Clear()
        Call LoadRecords()
    End Sub

    Private Sub optSemicolon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSemicolon.CheckedChanged
        lstColumns.Items.Clear()
        Call LoadRecords()
    End Sub

    Private Sub optComma_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optComma.CheckedChanged
        lstColumns.Items.Clear()
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Resets every header, to its stored field name when the first row holds names or to Column n
    ''' otherwise, then renames the chosen one to Email Address.
    ''' </summary>
    Private Sub lstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumns.SelectedIndexChanged
        On Error Resume Next
        Dim x As Integer
        For x = 0 To lvEmails.Columns.Count - 1
            lvEmails.Columns.Item(x).Text = If(chk1stRowHasNames.Checked, lvEmails.Columns.Item(x).Name, "Column " & x + 1)
        Next
        lvEmails.Columns.Item(lstColumns.SelectedIndex).Text = "Email Address"
    End Sub

    ''' <summary>
    ''' Emptying VerifyList leaves the main form nothing to verify; the close then fades out just as
    ''' after Import.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        frm.VerifyList.Clear()
        Me.Close()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ImportList()
    End Sub

End Class
