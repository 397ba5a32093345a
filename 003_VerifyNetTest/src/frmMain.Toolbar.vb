' Turns an imported address list into records to check, drives the main toolbar commands (start,
' stop, reset, save, print, settings, exit), and moves finished results from a shared queue into
' the results tree on a timer. Worker code, which is not in this part of the class, enqueues
' VerifyList indexes into EmailQueue. UpdateStats drains that queue under a lock, builds grid rows
' from VerifyList, and refreshes the status-bar counters. Selecting a result row shows its session
' log and, when the second panel tab is active, a whois lookup of the address domain. Column
' widths and panel sizes persist through the VB settings store, and results export to a
' comma-separated file. Option Compare Text makes every string = and <> in this file
' case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Text
Imports System.Xml

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports Verify_Net_Test.Org.Mentalis.Utilities

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Verify"
    ''' <summary>
    ''' Fills EmailAddress for each VerifyList record according to the import record type. On Error
    ''' Resume Next means a row that fails to split or index keeps its previous address, and the
    ''' loop moves on to the next row.
    ''' </summary>
    Private Sub ProccessList()
        On Error Resume Next
        Dim l As Long
        Dim j As Integer
        Dim dell() As String
        Dim strline As String
        Dim sr As StreamReader
        Select Case ImportFileRecType
            Case RecordType.ONE_ADDRESS_PER_LINE
                For l = 0 To VerifyList.Count - 1
                    ' One address per line: the raw record is already the address.
                    VerifyList(l).EmailAddress = VerifyList(l).RawAddressRecord
                Next l
            Case RecordType.DELIMITED
                For l = 0 To VerifyList.Count - 1
                    ' Splits on Delimiter with a case-insensitive match and takes column
                    ' VerifyColumnIndex from the result.
                    dell = Split(VerifyList(l).RawAddressRecord, Delimiter, , CompareMethod.Text)
                    ' A field-name header row is marked Finished. ExportToExcel then skips it by
                    ' its index.
                    If FirstRowContainsFeildNames And l = 0 Then VerifyList(l).Finished = True
                    If TextQualifier = "" Then
                        VerifyList(l).EmailAddress = dell(VerifyColumnIndex)
                    Else
                        VerifyList(l).EmailAddress = Replace(dell(VerifyColumnIndex), TextQualifier, "", 1, dell(VerifyColumnIndex).Length, CompareMethod.Text)
                    End If
                Next l
            Case RecordType.PLAIN_TEXT
                Dim sAddresses() As String
                Dim rec As EmailRecord
                ' Plain text discards the existing list and rebuilds it from the file.
                VerifyList.Clear()
                sr = New StreamReader(ImportFilePath, False)
                Do While sr.Peek <> -1
                    strline = sr.ReadLine
                    sAddresses = Split(strline, " ", , CompareMethod.Text)
                    For j = 0 To sAddresses.Length - 1
                        Dim Err As String = ""
                        If IsEMailAddress(sAddresses(j), Err) Then
                            rec = New EmailRecord
                            rec.EmailAddress = sAddresses(j)
                            rec.Comments = ""
                            rec.MxServer = ""
                            rec.SessionLog = ""
                            rec.ValidAddress = False
                            rec.RawAddressRecord = sAddresses(j)
                            VerifyList.Add(rec)
                        End If
                    Next j
                Loop
                sr.Close()
                If VerifyList.Count = 0 Then MsgBox("No valid email addresses could be extracted from the text file!", MsgBoxStyle.Exclamation)
            Case RecordType.MAIL_LIST_FORMAT
                For l = 0 To VerifyList.Count - 1
                    VerifyList(l).EmailAddress = GetEmailFromMailListRecord(VerifyList(l).RawAddressRecord)
                Next l
        End Select
        ' Reset becomes available whatever record type was processed.
        Me.tbReset.Enabled = True
    End Sub

    ''' <summary>
    ''' Appends one debug line to txtDebug: the description, three spaces, then the calling
    ''' procedure name.
    ''' </summary>
    Private Sub Verify_DebugErrors(ByRef ErrDescription As String, ByRef CallingProc As String)
        Me.txtDebug.Text &= vbCrLf & ErrDescription & "   " & CallingProc
    End Sub

    ''' <summary>
    ''' Sets m_bcancel to signal cancellation, then stops both refresh timers and the autosave timer
    ''' so that no further ticks arrive.
    ''' </summary>
    Private Sub StopVerify()
        On Error Resume Next
        m_bcancel = True
        Me.Timer1.Enabled = False
        Me.Timer2.Enabled = False
        Me.AutoSaveTimer.Enabled = False
        ' The queue count is logged before and after UpdateStats. The second figure shows items
        ' that arrived after the final drain.
        AddToEventLog("Items In Queue: " & EmailQueue.Count)
        Call UpdateStats()
        AddToEventLog("Stopping Threads...")
        AddToEventLog("Items In Queue: " & EmailQueue.Count)
        Me.tbStart.Enabled = True
        Me.tbStop.Enabled = False
        Me.tbReset.Enabled = True
        Me.tbSettings.Enabled = True
        Me.BarButtonItem4.Enabled = True
        Me.ProgressBarStatusBar.Visibility = BarItemVisibility.Never
        ' A header row is counted in VerifyList but is not an address. For example, 101 rows with
        ' field names gives "Emails: 100".
        If FirstRowContainsFeildNames Then
            Me.sbPanel1.Caption = "Emails: " & VerifyList.Count - 1
        Else
            Me.sbPanel1.Caption = "Emails: " & VerifyList.Count
        End If
    End Sub

#End Region

#Region "Menu Events"

    ''' <summary>
    ''' Column sorting is turned off for the duration of a run. tbStop_ItemClick turns it back on
    ''' through EnableSorting.
    ''' </summary>
    Private Sub tbStart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbStart.ItemClick
        Call DisableSorting()
        Call StartVerifyProcess()
    End Sub

    Private Sub DisableSorting()
        ' Because errors are ignored, a column name that is not found does not stop the remaining
        ' columns from being updated.
        On Error Resume Next
        Me.lvVerifyResults.Columns("Email").OptionsColumn.AllowSort = False
        Me.lvVerifyResults.Columns("Status").OptionsColumn.AllowSort = False
        Me.lvVerifyResults.Columns("Comments").OptionsColumn.AllowSort = False
        Me.lvVerifyResults.Columns("MxServer").OptionsColumn.AllowSort = False
        Me.lvVerifyResults.Columns("Time Finished").OptionsColumn.AllowSort = False
    End Sub

    Private Sub EnableSorting()
        On Error Resume Next
        Me.lvVerifyResults.Columns("Email").OptionsColumn.AllowSort = True
        Me.lvVerifyResults.Columns("Status").OptionsColumn.AllowSort = True
        Me.lvVerifyResults.Columns("Comments").OptionsColumn.AllowSort = True
        Me.lvVerifyResults.Columns("MxServer").OptionsColumn.AllowSort = True
        Me.lvVerifyResults.Columns("Time Finished").OptionsColumn.AllowSort = True
    End Sub

    ''' <summary>
    ''' The order is: stop the timers and restore the buttons, save the log, allow sorting again,
    ''' then play the finished sound.
    ''' </summary>
    Private Sub tbStop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbStop.ItemClick
        StopVerify()
        SaveCurrentVerifyLog()
        EnableSorting()
        PlayFinishedWav()
    End Sub

    Private Sub tbCheck1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbCheck1.ItemClick
        Dim dlgCheckOne As New frmCheckOne
        dlgCheckOne.ShowDialog()
    End Sub

    Private Sub tbHelp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbHelp.ItemClick
        Call RunHelp()
    End Sub

    Private Sub tbHome_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbHome.ItemClick
        On Error Resume Next
        Process.Start("http://www.vendor.example/VisitWebsite.aspx")
    End Sub

    Private Sub tbImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbImport.ItemClick
        OpenList()
    End Sub

    ''' <summary>
    ''' Saves column and panel sizes before closing. When gbRegStatus is False, it first shows an
    ''' information message and opens the vendor web page.
    ''' </summary>
    Private Sub tbExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbExit.ItemClick
        On Error Resume Next
        SaveFormState()
        On Error Resume Next
        If gbRegStatus = False Then
            MsgBox("This is an unregistered version of Power Email Verifier.  To register please visit our web site. This message doesn't appear in the registered version", MsgBoxStyle.Information)
            Process.Start("http://www.vendor.example/VisitWebSite.aspx")
        End If
        Me.Close()
    End Sub

    Private Sub tbReset_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbReset.ItemClick
        ResetForm()
    End Sub

    ''' <summary>
    ''' Clears both trees, the text panes, all counters, the verify and autosave lists, and the
    ''' pending queue. Start, Stop and Reset are all left disabled, and nothing in this method
    ''' enables them again.
    ''' </summary>
    Private Sub ResetForm()
        On Error Resume Next
        Me.lvVerifyResults.Nodes.Clear()
        Me.lvEvents.Nodes.Clear()
        Me.sbPanel1.Caption = "Emails: 0"
        Me.sbCheckedEmails.Caption = "Checked Emails: 0"
        Me.sbValidEmails.Caption = "Valid Emails: 0"
        Me.sbInvalidEmails.Caption = "Unverified Emails: 0"
        CheckedEmails = 0
        ValidEmails = 0
        m_nsuccess = 0
        m_ntotal = 0
        m_nsent = 0
        m_nfailure = 0
        CheckIndex = 0
        Me.txtDebug.Text = ""
        Me.txtWhoisInfo.Text = ""
        VerifyList.Clear()
        AutoSaveValidList.Clear()
        AutoSaveInvalidList.Clear()
        EmailQueue.Clear()
        Me.tbStart.Enabled = False
        Me.tbStop.Enabled = False
        Me.tbReset.Enabled = False
        Me.ProgressBarStatusBar.Visibility = BarItemVisibility.Never
    End Sub

#End Region

    ''' <summary>
    ''' Builds a table of charset pairs in m_arCharset: column 0 holds the display name and column 1
    ''' holds the header name. Only the display names are listed in lstCharset. The counter e ends
    ''' at 28, so the array must have at least 28 rows.
    ''' </summary>
    Private Sub InitCharset()
        Dim idx, e As Integer
        Dim strdef As String
        e = 0
        strdef = Encoding.Default.HeaderName
        m_arCharset(e, 0) = "Arabic(Windows)"
        m_arCharset(e, 1) = "windows-1256"
        e = e + 1
        m_arCharset(e, 0) = "Baltic(ISO)"
        m_arCharset(e, 1) = "iso-8859-4"
        e = e + 1
        m_arCharset(e, 0) = "Baltic(Windows)"
        m_arCharset(e, 1) = "windows-1257"
        e = e + 1
        m_arCharset(e, 0) = "Central Euporean(ISO)"
        m_arCharset(e, 1) = "iso-8859-2"
        e = e + 1
        m_arCharset(e, 0) = "Central Euporean(Windows)"
        m_arCharset(e, 1) = "windows-1250"
        e = e + 1
        m_arCharset(e, 0) = "Chinese Simplified(GB18030)"
        m_arCharset(e, 1) = "GB18030"
        e = e + 1
        m_arCharset(e, 0) = "Chinese Simplified(GB2312)"
        m_arCharset(e, 1) = "gb2312"
        e = e + 1
        m_arCharset(e, 0) = "Chinese Simplified(HZ)"
        m_arCharset(e, 1) = "hz-gb-2312"
        e = e + 1
        m_arCharset(e, 0) = "Chinese Traditional(Big5)"
        m_arCharset(e, 1) = "big5"
        e = e + 1
        m_arCharset(e, 0) = "Cyrillic(ISO)"
        m_arCharset(e, 1) = "iso-8859-5"
        e = e + 1
        m_arCharset(e, 0) = "Cyrillic(KOI8-R)"
        m_arCharset(e, 1) = "koi8-r"
        e = e + 1
        m_arCharset(e, 0) = "Cyrillic(KOI8-U)"
        m_arCharset(e, 1) = "koi8-u"
        e = e + 1
        m_arCharset(e, 0) = "Cyrillic(Windows)"
        m_arCharset(e, 1) = "windows-1251"
        e = e + 1
        m_arCharset(e, 0) = "Greek(ISO)"
        m_arCharset(e, 1) = "iso-8859-7"
        e = e + 1
        m_arCharset(e, 0) = "Greek(Windows)"
        m_arCharset(e, 1) = "windows-1253"
        e = e + 1
        m_arCharset(e, 0) = "Hebrew(Windows)"
        m_arCharset(e, 1) = "windows-1255"
        e = e + 1
        m_arCharset(e, 0) = "Japanese(JIS)"
        m_arCharset(e, 1) = "iso-2022-jp"
        e = e + 1
        m_arCharset(e, 0) = "Korean"
        m_arCharset(e, 1) = "ks_c_5601-1987"
        e = e + 1
        m_arCharset(e, 0) = "Korean(EUC)"
        m_arCharset(e, 1) = "euc-kr"
        e = e + 1
        m_arCharset(e, 0) = "Latin 9(ISO)"
        m_arCharset(e, 1) = "iso-8859-15"
        e = e + 1
        m_arCharset(e, 0) = "Thai(Windows)"
        m_arCharset(e, 1) = "windows-874"
        e = e + 1
        m_arCharset(e, 0) = "Turkish(ISO)"
        m_arCharset(e, 1) = "iso-8859-9"
        e = e + 1
        m_arCharset(e, 0) = "Turkish(Windows)"
        m_arCharset(e, 1) = "windows-1254"
        e = e + 1
        m_arCharset(e, 0) = "Unicode(UTF-7)"
        m_arCharset(e, 1) = "utf-7"
        e = e + 1
        m_arCharset(e, 0) = "Unicode(UTF-8)"
        m_arCharset(e, 1) = "utf-8"
        e = e + 1
        m_arCharset(e, 0) = "Vietnames(Windows)"
        m_arCharset(e, 1) = "windows-1258"
        e = e + 1
        m_arCharset(e, 0) = "Western European(ISO)"
        m_arCharset(e, 1) = "iso-8859-1"
        e = e + 1
        m_arCharset(e, 0) = "Western European(Windows)"
        m_arCharset(e, 1) = "Windows-1252"
        e = e + 1
        Dim defindex As Integer = 25
        idx = 0
        For idx = 0 To e - 1
            lstCharset.Items.Add(m_arCharset(idx, 0))
            ' The system default encoding is found by a case-insensitive header-name match, and a
            ' later match overwrites an earlier one. For example, a default of "windows-1252"
            ' selects index 27. If no entry matches, index 25 stays selected.
            If (String.Compare(m_arCharset(idx, 1), strdef, True) = 0) Then
                defindex = idx
            End If
        Next

        lstCharset.SelectedIndex = defindex
    End Sub


#Region "System Tray"

#End Region

    Private Sub tbSettings_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbSettings.ItemClick
        Dim dlgSettings As New frmSettings
        dlgSettings.ShowDialog()
    End Sub

    ''' <summary>
    ''' Refreshes the counters and progress bar, then moves every queued result into the results
    ''' tree.
    ''' </summary>
    Private Sub UpdateStats()
        On Error Resume Next
        'updates check list
        Dim i As Integer
        Dim expandnode As Boolean
        Dim detail(4) As Object
        Dim index As Long
        CrossThreadSetStatusBarValidEmailsValue(m_nsuccess)
        CrossThreadSetStatusBarCheckedEmailsValue(m_nfailure + m_nsuccess)
        ' Progress is the number of checked addresses as a percentage of VerifyList.Count. For
        ' example, 30 valid and 20 failed out of 200 gives 25.
        CrossThreadSetProgressBarValue((((m_nfailure + m_nsuccess) / VerifyList.Count) * 100))

        ' The queue length is captured once. Items enqueued during the loop wait for the next tick
        ' instead of extending this pass.
        Dim TotalEmails As Integer = EmailQueue.Count
        ' Only the first batch added to an empty tree triggers the detail display for the first
        ' row.
        If Me.lvVerifyResults.Nodes.Count = 0 And TotalEmails > 0 Then
            expandnode = True
        Else
            expandnode = False
        End If
        ' BeginUpdate and EndUpdate wrap the batch so the tree repaints once rather than once per
        ' row.
        Me.lvVerifyResults.BeginUpdate()
        For i = 1 To TotalEmails
            ' The lock is taken for each dequeue because other threads add to EmailQueue.
            SyncLock EmailQueue
                index = EmailQueue.Dequeue()
            End SyncLock
            ' The five cells are Email, Status, Comments, MxServer and Time Finished, in the same
            ' order as the grid columns.
            detail(0) = VerifyList(index).EmailAddress
            If VerifyList(index).ValidAddress = True Then
                detail(1) = "VALID"
            Else
                detail(1) = "IN-VALID"
            End If
            detail(2) = VerifyList(index).Comments
            detail(3) = VerifyList(index).MxServer
            detail(4) = VerifyList(index).TimeFinished
            AddToVerifiedList(detail, index)
        Next
        Me.lvVerifyResults.EndUpdate()
        If expandnode Then
            ' Lets the new rows paint before the blocking whois request starts.
            Application.DoEvents()
            SetInfoForFirstListIndex()
        End If
    End Sub

    ''' <summary>
    ''' The node Tag holds the VerifyList index. Val and CLng turn it back into a number for looking
    ''' up the session log.
    ''' </summary>
    Private Sub SetInfoForFirstListIndex()
        Dim E() As String
        Try
            Dim listIndex As Long = CLng(Val(lvVerifyResults.Nodes(0).Tag))
            txtDebug.Text = VerifyList(listIndex).SessionLog
            E = Split(VerifyList(listIndex).EmailAddress, "@", , CompareMethod.Binary)
        Catch ex As Exception
        End Try
        Try
            txtWhoisInfo.Text = "Loading Whois Information..."
            Application.DoEvents()
            ' If the first block failed, E is still Nothing. Indexing it then throws, and the pane
            ' shows the connection error text.
            txtWhoisInfo.Text = WhoisResolver.Whois(E(1))
        Catch ex As Exception
            txtWhoisInfo.Text = "Connection Error..."
        End Try
    End Sub

    ''' <summary>
    ''' Each tick drains whatever results the workers have queued since the previous tick.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Call UpdateStats()
    End Sub

#Region "Form"

    ''' <summary>
    ''' Stores five column widths, the stats panel width and the bottom pane height under one
    ''' application and section. LoadFormState reads back the same key names.
    ''' </summary>
    Private Sub SaveFormState()
        On Error Resume Next
        SaveSetting("PowerEmailVerifier", "Settings", "EmailColWidth", CStr(Me.lvVerifyResults.Columns(0).Width))
        SaveSetting("PowerEmailVerifier", "Settings", "StatusColWidth", CStr(Me.lvVerifyResults.Columns(1).Width))
        SaveSetting("PowerEmailVerifier", "Settings", "CommentColWidth", CStr(Me.lvVerifyResults.Columns(2).Width))
        SaveSetting("PowerEmailVerifier", "Settings", "MXServerColWidth", CStr(Me.lvVerifyResults.Columns(3).Width))
        SaveSetting("PowerEmailVerifier", "Settings", "TimeFinishedColWidth", CStr(Me.lvVerifyResults.Columns(4).Width))
        SaveSetting("PowerEmailVerifier", "Settings", "StatsPanelColWidth", CStr(Me.panelContainer1.Width))
        SaveSetting("PowerEmailVerifier", "Settings", "DockPanelBottomPaneHeight", CStr(Me.DockPanelBottomPane.Height))
    End Sub

    Private Sub LoadFormState()
        On Error Resume Next
        ' Each width falls back to a default when no value is stored: 200, 100, 150, 150 and 120
        ' for the columns, 150 for the pane height and 280 for the panel width. The string results
        ' convert implicitly to the integer width.
        Me.lvVerifyResults.Columns(0).Width = GetSetting("PowerEmailVerifier", "Settings", "EmailColWidth", CStr(200))
        Me.lvVerifyResults.Columns(1).Width = GetSetting("PowerEmailVerifier", "Settings", "StatusColWidth", CStr(100))
        Me.lvVerifyResults.Columns(2).Width = GetSetting("PowerEmailVerifier", "Settings", "CommentColWidth", CStr(150))
        Me.lvVerifyResults.Columns(3).Width = GetSetting("PowerEmailVerifier", "Settings", "MXServerColWidth", CStr(150))
        Me.lvVerifyResults.Columns(4).Width = GetSetting("PowerEmailVerifier", "Settings", "TimeFinishedColWidth", CStr(120))
        Me.DockPanelBottomPane.Height = CInt(GetSetting("PowerEmailVerifier", "Settings", "DockPanelBottomPaneHeight", CStr(150)))
        Me.panelContainer1.Width = CInt(GetSetting("PowerEmailVerifier", "Settings", "StatsPanelColWidth", CStr(280)))
    End Sub

#End Region

    ''' <summary>
    ''' Runs before a row gains focus, so both panes show the row about to be selected rather than
    ''' the previous one.
    ''' </summary>
    Private Sub lvVerifyResults_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles lvVerifyResults.BeforeFocusNode
        If Me.lvVerifyResults.Nodes.Count = 0 Then Exit Sub
        Dim EmailParts() As String
        Dim listIndex As Long
        Try
            listIndex = CLng(Val(e.Node.Tag))
            txtDebug.Text = VerifyList(listIndex).SessionLog
        Catch ex As Exception
        End Try
        Try
            ' Whois is only fetched while the panel tab at index 1 is showing, which avoids a
            ' network request on every row change otherwise.
            If panelContainer1.ActiveChildIndex = 1 Then
                txtWhoisInfo.Text = "Loading Whois Information..."
                Application.DoEvents()
                EmailParts = Split(VerifyList(listIndex).EmailAddress, "@", , CompareMethod.Binary)
                txtWhoisInfo.Text = WhoisResolver.Whois(EmailParts(1))
            End If
        Catch ex As Exception
            txtWhoisInfo.Text = "Connection Error..."
        End Try
    End Sub

    ''' <summary>
    ''' Repaints Status cells with a colour gradient and leaves every other cell to the default
    ''' drawing.
    ''' </summary>
    Private Sub lvVerifyResults_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles lvVerifyResults.CustomDrawNodeCell
        On Error Resume Next
        'required to display correct final status to user.
        If e.Node.Equals(Me.lvVerifyResults.FocusedNode) And Not e.Column.Equals(Me.lvVerifyResults.FocusedColumn) Or e.Node Is Nothing Or e.Column Is Nothing Then Exit Sub
        Dim tmp As Brush
        Dim tmp2 As Brush
        If e.Column.FieldName = "Status" And Not (e.CellValue Is Nothing) Then
            ' "IN-VALID" gets a red-to-ivory fill and any other status gets a green-to-ivory fill.
            ' With Option Compare Text, the match ignores case.
            If e.CellText = "IN-VALID" Then
                tmp = New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.IndianRed, Color.Ivory, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                tmp2 = New System.Drawing.SolidBrush(Color.Black)
            Else
                tmp = New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, Color.LimeGreen, Color.Ivory, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                tmp2 = New System.Drawing.SolidBrush(Color.Black)
            End If
        Else
            Exit Sub
        End If
        e.Graphics.FillRectangle(tmp, e.Bounds)
        Dim newBounds As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString(e.CellText, e.Appearance.Font, tmp2, newBounds, e.Appearance.GetStringFormat)
        tmp.Dispose()
        tmp2.Dispose()
        ' Handled tells the tree not to draw the cell again over the custom fill.
        e.Handled = True
    End Sub

#Region "Print|Save"


#End Region

    Private Sub tbSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbSave.ItemClick
        On Error Resume Next
        Dim Location As Point
        Location = New Point
        ' The pop-up menu is placed at a fixed offset from the form's top-left corner, in screen
        ' coordinates: 100 across and 103 down.
        Location.X = 100 + Me.Left
        Location.Y = 103 + Me.Top
        ContextMenuSaveEmails.Show(Location)
    End Sub

    Private Sub tbPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbPrint.ItemClick
        On Error Resume Next
        Dim Location As Point
        Location = New Point
        ' Uses the same placement as the save menu, but 290 across.
        Location.X = 290 + Me.Left
        Location.Y = 103 + Me.Top
        ContextMenuPrint.Show(Location)
    End Sub

    ''' <summary>
    ''' Prints the session log in 9-point Tahoma, or reports that there is nothing to print when the
    ''' pane is empty.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        On Error Resume Next
        If txtDebug.Text.Length = 0 Then
            MsgBox("No information to print!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim T As New TextPrint(txtDebug.Text)
        T.Font = New Font("Tahoma", 9)
        T.Print()
    End Sub

    ''' <summary>
    ''' Prints the whois pane in the same way as the session log.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        On Error Resume Next
        If txtWhoisInfo.Text.Length = 0 Then
            MsgBox("No information to print!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim T As New TextPrint(txtWhoisInfo.Text)
        T.Font = New Font("Tahoma", 9)
        T.Print()
    End Sub

    ''' <summary>
    ''' Adds a two-cell row to the events tree: the current time as a long time string, followed by
    ''' the message.
    ''' </summary>
    Private Sub AddToEventLog(ByVal Log As String)
        On Error Resume Next
        Dim values(1) As Object
        Dim index As Integer = Me.lvEvents.Nodes.Count
        values(0) = Now.ToLongTimeString
        values(1) = Log
        lvEvents.AppendNode(values, index, -1, -1, 7)
    End Sub

#Region "XML Export (Excel 2003)"

    ''' <summary>
    ''' Gated on gbRegStatus and on the tree having rows. A cancelled dialog leaves FileName empty,
    ''' so nothing is written.
    ''' </summary>
    Private Sub ExportExcel()
        On Error Resume Next
        If gbRegStatus = False Then
            MsgBox("The ability to save email results is disabled in the unregistered version.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Me.lvVerifyResults.Nodes.Count = 0 Then
            MsgBox("No data to export...,", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.SaveFileDialog1.Title = "Export To Microsoft Excel Format"
        Me.SaveFileDialog1.Filter = "Excel Files|*.csv"
        Me.SaveFileDialog1.FileName = ""
        Me.SaveFileDialog1.ShowDialog()
        Dim FileName As String
        FileName = Me.SaveFileDialog1.FileName
        If FileName <> "" Then
            Call ExportToExcel(FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes a header line and then one line per finished record. A progress window tracks
    ''' VerifyList indexes from 0 to Count - 1.
    ''' </summary>
    Private Sub ExportToExcel(ByVal FileName As String)
        On Error Resume Next
        fProgress = New frmProgress
        fProgress.Text = "Exporting..."
        fProgress.ProgressBar1.Maximum = VerifyList.Count - 1
        fProgress.ProgressBar1.Value = 0
        fProgress.Show()
        Application.DoEvents()
        Dim hdr As String
        Dim actrec As String
        Dim ResultHead As String
        Dim outfile As StreamWriter
        Dim i As Integer
        outfile = New StreamWriter(FileName, False)
        ' A file that cannot be opened is reported.
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical)
        hdr = "Email,Status,Comments,MX Server,Time Finished"
        outfile.WriteLine(hdr)
        For i = 0 To VerifyList.Count - 1
            If VerifyList(i).ValidAddress = True Then
                ResultHead = "VALID"
            Else
                ResultHead = "IN-VALID"
            End If
            ' Only Comments is passed through CsvField. The other fields are joined with commas as
            ' they stand.
            actrec = VerifyList(i).EmailAddress & "," & ResultHead & "," & CsvField(VerifyList(i).Comments) & "," & VerifyList(i).MxServer & "," & VerifyList(i).TimeFinished
            ' Only records marked Finished are written, and never the header row of field names.
            ' Others are formatted and then dropped.
            If VerifyList(i).Finished = True And Not (i = 0 And FirstRowContainsFeildNames) Then
                outfile.WriteLine(actrec)
            End If
            fProgress.Count = i
        Next
        outfile.Close()
        ' Pauses for 750 milliseconds so the full progress bar is visible before the window
        ' closes.
        Sleep(750)
        Application.DoEvents()
        fProgress.Close()
    End Sub

#End Region

End Class
