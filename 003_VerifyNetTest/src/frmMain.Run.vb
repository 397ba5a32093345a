Option Compare Text

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Verifications started by Timer1 that have not returned yet.
    ''' </summary>
    Dim RunningThreads As Integer

#Region "Verify"

    ''' <summary>
    ''' Loads an address list, starts a run and spreads the checks over worker threads. OpenList
    ''' reads each line into VerifyList, then the import dialog, the address parsing and the
    ''' exclusion lists shape it. StartVerifyProcess resets the shared counters and turns on the
    ''' timers. Each Timer1 tick, under a lock on VerifyList, starts one background thread per index
    ''' until Threads checks are running, and VerifyAddress frees the slot when ProcessNextMxServer
    ''' returns. Worker threads reach the window only through the CrossThread helpers and
    ''' AddToVerifiedList, which run themselves again on the window's thread through Invoke.
    ''' </summary>
    Private Sub OpenList()
        On Error Resume Next
        OpenFileDialog1.Title = "Import Email List"
        OpenFileDialog1.Filter = "Email Address Files|*.txt;*.csv|All Files|*.*"
        ' Cancelling the file dialog leaves the current list and form as they were.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ImportFilePath = OpenFileDialog1.FileName
        ' ResetForm is called only once a file has been chosen.
        ResetForm()

        ' Every line is kept as it is; ProccessList takes the address out of it.
        Dim rec As EmailRecord
        ' The second argument turns off byte-order-mark detection, so the reader keeps its default
        ' encoding.
        Dim sr As New IO.StreamReader(ImportFilePath, False)
        Do While sr.Peek <> -1
            rec = New EmailRecord
            rec.RawAddressRecord = sr.ReadLine
            VerifyList.Add(rec)
        Loop
        sr.Close()

        ' frmImport sets the record type, delimiter and address column, or empties the list on
        ' Cancel.
        Dim dlgImport As New frmImport
        dlgImport.frm = Me
        dlgImport.ShowDialog()
        ' Catches both a cancelled import and a file with no lines.
        If VerifyList.Count = 0 Then Exit Sub

        ProccessList()
        ' The exclusion lists are loaded after ProccessList has filled EmailAddress and before
        ' ProcessRemoveLists matches on it.
        LoadRemoveLists()
        ProcessRemoveLists()
        ' The header row is left out of the count, so a 101-line file with field names shows
        ' "Emails: 100".
        If FirstRowContainsFeildNames Then
            Me.sbPanel1.Caption = "Emails: " & VerifyList.Count - 1
        Else
            Me.sbPanel1.Caption = "Emails: " & VerifyList.Count
        End If
        Me.tbStart.Enabled = VerifyList.Count > 0
    End Sub

    Private Sub StartVerifyProcess()
        On Error Resume Next
        ' Under On Error Resume Next, a value CInt cannot convert leaves Threads at its previous
        ' value.
        Threads = CInt(GetSetting("PowerEmailVerifier", "Settings", "Threads", "50"))
        Helo = GetSetting("PowerEmailVerifier", "Settings", "SmtpHeloDomain", "mail.com")
        FromEmail = GetSetting("PowerEmailVerifier", "Settings", "SmtpFromAddress", "test@mail.com")
        ' AutoSave adds the file names straight to this folder path.
        TempFilePath = GetSetting("PowerEmailVerifier", "Settings", "TempPath", Application.StartupPath & "\")
        If TempFilePath.EndsWith("\") = False Then TempFilePath = TempFilePath & "\"

        ' Each start runs the list from its first address.
        CheckedEmails = 0
        ValidEmails = 0
        m_nsuccess = 0
        m_nfailure = 0
        m_nsent = 0
        ' m_nsent is the count that the finish check compares with the number of addresses, so it
        ' must start at zero.
        m_ntotal = 0
        m_bcancel = False
        CheckIndex = 0
        ' Indexes still queued from an earlier run are dropped.
        EmailQueue.Clear()
        Me.lvVerifyResults.Nodes.Clear()

        Me.tbStart.Enabled = False
        Me.tbStop.Enabled = True
        Me.tbReset.Enabled = False
        Me.tbSettings.Enabled = False
        Me.BarButtonItem4.Enabled = False
        CrossThreadSetProgressBarValue(0)
        Me.ProgressBarStatusBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        AddToEventLog("Verify Process Started...")

        ' The timers start last, after every counter is reset, so the first tick sees a clean
        ' state.
        Me.Timer1.Enabled = True
        Me.Timer2.Enabled = True
        Me.AutoSaveTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. Ticks may overlap, so taking the next index is locked.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        SyncLock VerifyList
            ' Each tick starts only as many threads as there are free slots. For example, with
            ' Threads at 50 and 48 running, it starts 2 and leaves the rest to later ticks. A
            ' Threads value of 0 or less never starts anything.
            Do While Not m_bcancel And RunningThreads < Threads And CheckIndex < VerifyList.Count
                Dim index As Integer = CInt(CheckIndex)
                ' The header row of a file with field names is not an address.
                If index = 0 And FirstRowContainsFeildNames Then
                    CheckIndex += 1
                    Continue Do
                End If
                ' Counted inside the lock and before the thread starts, so the next pass of the
                ' loop already sees the slot as taken. Workers release slots without the lock,
                ' hence Interlocked.
                Threading.Interlocked.Increment(RunningThreads)
                CheckIndex += 1
                Dim t As New Threading.Thread(AddressOf VerifyAddress)
                ' Background threads do not keep the process alive after the window closes.
                t.IsBackground = True
                ' The index is boxed into the Object parameter that VerifyAddress takes.
                t.Start(index)
            Loop
            ' Timer1 turns itself off once every index has been handed out, while started threads
            ' keep running.
            If CheckIndex >= VerifyList.Count Then Timer1.Enabled = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' ProcessNextMxServer catches its own exceptions, so the decrement below is reached and the
    ''' slot is always freed.
    ''' </summary>
    Private Sub VerifyAddress(ByVal index As Object)
        ProcessNextMxServer(CInt(index))
        Threading.Interlocked.Decrement(RunningThreads)
    End Sub

    ''' <summary>
    ''' Called from a worker thread, it runs itself again through Invoke on the window's thread and
    ''' waits there until the update is done.
    ''' </summary>
    Private Sub CrossThreadSetProgressBarValue(ByVal val As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetProgressBarValueDelegate(AddressOf CrossThreadSetProgressBarValue), val)
        Else
            Me.ProgressBarStatusBar.EditValue = val
        End If
    End Sub

    Private Sub CrossThreadSetStatusBarCheckedEmailsValue(ByVal val As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetStatusBarCheckedEmailsValueDelegate(AddressOf CrossThreadSetStatusBarCheckedEmailsValue), val)
        Else
            CheckedEmails = val
            Me.sbCheckedEmails.Caption = "Checked Emails: " & CheckedEmails
            ' UpdateStats sets the valid count first, so the rest of the checked ones are
            ' unverified.
            Me.sbInvalidEmails.Caption = "Unverified Emails: " & CheckedEmails - ValidEmails
        End If
    End Sub

    Private Sub CrossThreadSetStatusBarValidEmailsValue(ByVal val As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetStatusBarValidEmailsValueDelegate(AddressOf CrossThreadSetStatusBarValidEmailsValue), val)
        Else
            ValidEmails = val
            Me.sbValidEmails.Caption = "Valid Emails: " & ValidEmails
        End If
    End Sub

    ''' <summary>
    ''' ListIndex is the address's position in VerifyList.
    ''' </summary>
    Private Sub AddToVerifiedList(ByVal Line As Object(), ByVal ListIndex As Long)
        If Me.InvokeRequired Then
            Me.Invoke(New AddToVerifiedListDelegate(AddressOf AddToVerifiedList), Line, ListIndex)
        Else
            ' The tag holds the VerifyList index as text, as the row handlers read it.
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.lvVerifyResults.AppendNode(Line, -1, -1, -1, -1)
            node.Tag = CStr(ListIndex)
        End If
    End Sub

#End Region

#Region "Menu Events"

    Private Sub RunHelp()
        On Error Resume Next
        ' Opens the help page with the shell's default program; a missing file is ignored.
        Process.Start(Application.StartupPath & "\Help.html")
    End Sub

    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        OpenList()
    End Sub

    Private Sub BarButtonItem10_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        ViewCurrentVerifiedResults()
    End Sub

    Private Sub BarButtonItem9_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        ' These menu items reuse the toolbar handlers, passing their own sender and arguments
        ' along.
        tbExit_ItemClick(sender, e)
    End Sub

    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        tbSettings_ItemClick(sender, e)
    End Sub

    Private Sub BarButtonItem31_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem31.ItemClick
        mnuExclusions_ItemClick(sender, e)
    End Sub

    Private Sub BarButtonItem32_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem32.ItemClick
        Dim dlgWhois As New frmWhois
        dlgWhois.ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves both the menu item and the large toolbar button.
    ''' </summary>
    Private Sub BarButtonItem35_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem35.ItemClick, BarLargeButtonItem15.ItemClick
        Dim dlgTools As New frmTools
        dlgTools.ShowDialog()
    End Sub

    Private Sub BarButtonItem6_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        RunHelp()
    End Sub

    Private Sub BarButtonItem7_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        tbHome_ItemClick(sender, e)
    End Sub

    Private Sub BarButtonItem8_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        Dim fReg As New frmRegReminder
        fReg.ShowDialog()
    End Sub

#End Region

#Region "Form"

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        ' Tips show once, when the window first comes up.
        If FormLoadedFlag Then Exit Sub
        ' The flag is set before the tips dialog opens, because Activated is raised again when
        ' that dialog closes and returns focus here.
        FormLoadedFlag = True
        If CBool(GetSetting("PowerEmailVerifier", "Settings", "ShowTips", CStr(True))) Then
            Dim frmTips1 As New frmTips
            frmTips1.ShowDialog()
        End If
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing and FormClosing are both handled: the form state is saved in one and the skin
        ' name in the other.
        SaveFormState()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Program and LoadTheme read this at the next start.
        SaveSetting("PowerEmailVerifier", "Settings", "Theme", DefaultLookAndFeel1.LookAndFeel.SkinName)
    End Sub

#End Region

End Class
