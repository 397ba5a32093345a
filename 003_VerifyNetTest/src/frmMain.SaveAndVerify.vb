' Writes finished verification results to text files, by menu command or on a timer into temp
' files, drops imported rows that match exclusion lists, and checks each address against its
' domain's mail servers over SMTP without sending mail. ProcessNextMxServer records each row's
' outcome and queues its index in EmailQueue. When registered, it also adds the index to
' AutoSaveValidList or AutoSaveInvalidList, which AutoSave writes out and empties. A shared sent
' counter lets the last finished check run the end-of-run work on the window's thread. Plain-text
' imports are saved as bare addresses, others as raw records, with any header row first. Option
' Compare Text makes comparisons such as the "yes" setting test case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EASendMail
Imports System.Collections
Imports System.Net
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading
Imports System.Diagnostics
Imports System.Media

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Saves each finished row judged valid to a file the user picks. When the first row holds
    ''' field names, that header row goes in first. An enabled backup setting then copies the file
    ''' into the backup folder.
    ''' </summary>
    Private Sub SaveVerifiedEmailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveVerifiedEmailsToolStripMenuItem.Click

        ' Unregistered runs stop here, before the list is scanned or a dialog is shown.
        If gbRegStatus = False Then
            MsgBox("The ability to save email results is disabled in the unregistered version.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' From here a runtime error moves on to the next statement; Err is read only once, right
        ' after the writer is created.
        On Error Resume Next

        Dim bFound As Boolean = False
        Dim j As Long

        ' Looks for one row that is both finished and valid before asking for a file name, so a
        ' run with none never opens the dialog; row 0 is skipped when it holds field names.
        For j = 0 To VerifyList.Count - 1
            If j = 0 And FirstRowContainsFeildNames Then Continue For
            If VerifyList(j).ValidAddress = True And VerifyList(j).Finished = True Then
                bFound = True
                Exit For
            End If
        Next

        If bFound = False Then
            MsgBox("No valid emails to save...,", MsgBoxStyle.Information)
            Exit Sub
        End If

        SaveFileDialog1.Title = "Save Verified Emails"
        SaveFileDialog1.Filter = "Email Address Files|*.txt"
        SaveFileDialog1.FileName = "ValidEmails"
        ' Cancel, or closing the dialog, ends the save with nothing written.
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim sFileName As String
        sFileName = SaveFileDialog1.FileName

        If sFileName <> "" Then


            ' False overwrites an existing file rather than appending to it.
            Dim objStreamWriter As New StreamWriter(sFileName, False)
            ' A file that cannot be opened is reported; nothing is written nor backed up.
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Example with a header and rows 1 to 3 where only row 2 is valid and finished: the
            ' file gets the header line, then row 2.
            For j = 0 To VerifyList.Count - 1
                If j = 0 And FirstRowContainsFeildNames Then
                    objStreamWriter.WriteLine(VerifyList(j).RawAddressRecord)
                    Continue For
                End If
                If VerifyList(j).ValidAddress = True And VerifyList(j).Finished = True Then
                    ' Plain-text imports keep only the address; other record types write the whole
                    ' imported line, so its other fields survive.
                    If ImportFileRecType = RecordType.PLAIN_TEXT Then
                        objStreamWriter.WriteLine(VerifyList(j).EmailAddress)
                    Else
                        objStreamWriter.WriteLine(VerifyList(j).RawAddressRecord)
                    End If
                End If
            Next

            objStreamWriter.Close()

            'make auto save for valid and invalid emails
            Dim sTime As String = Now.ToString
            ' Now.ToString follows the current culture; colons and slashes become dashes so the
            ' stamp can sit in a file name, a time such as 10:05:07 turning into 10-05-07.
            sTime = Replace(sTime, ":", "-")
            sTime = Replace(sTime, "/", "-")

            ' The backup runs only when the stored option reads yes, in any letter case under
            ' Option Compare Text.
            If GetSetting("PowerEmailVerifier", "Settings", "SEOption", "no") = "yes" Then
                Dim sPath As String
                sPath = GetSetting("PowerEmailVerifier", "Settings", "SEPath", "")
                ' SEPath is joined with no separator added, so it is expected to end with one; an
                ' error from the copy is passed over by On Error Resume Next.
                FileCopy(sFileName, sPath & "Verified Emails Backup " & sTime & ".txt")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the valid-email save for finished rows judged invalid, with its own default file
    ''' name and backup name.
    ''' </summary>
    Private Sub SaveUnverifiedEmailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveUnverifiedEmailsToolStripMenuItem.Click

        On Error Resume Next

        If gbRegStatus = False Then
            MsgBox("The ability to save email results is disabled in the unregistered version.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim bFound As Boolean = False
        Dim j As Long
        For j = 0 To VerifyList.Count - 1
            If j = 0 And FirstRowContainsFeildNames Then Continue For
            ' Rows not yet checked are not Finished, so they never count as unverified here.
            If VerifyList(j).ValidAddress = False And VerifyList(j).Finished = True Then
                bFound = True
                Exit For
            End If
        Next

        If bFound = False Then
            MsgBox("No unverified emails to save...,", MsgBoxStyle.Information)
            Exit Sub
        End If

        SaveFileDialog1.Title = "Save Unverified Emails"
        SaveFileDialog1.Filter = "Email Address Files|*.txt"
        SaveFileDialog1.FileName = "UnverifiedEmails"
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim sFileName As String
        sFileName = SaveFileDialog1.FileName

        If sFileName <> "" Then

            Dim objStreamWriter As New StreamWriter(sFileName, False)
            ' A file that cannot be opened is reported; nothing is written nor backed up.
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical)
                Exit Sub
            End If

            For j = 0 To VerifyList.Count - 1
                If j = 0 And FirstRowContainsFeildNames Then
                    objStreamWriter.WriteLine(VerifyList(j).RawAddressRecord)
                    Continue For
                End If
                If VerifyList(j).ValidAddress = False And VerifyList(j).Finished = True Then
                    If ImportFileRecType = RecordType.PLAIN_TEXT Then
                        objStreamWriter.WriteLine(VerifyList(j).EmailAddress)
                    Else
                        objStreamWriter.WriteLine(VerifyList(j).RawAddressRecord)
                    End If
                End If
            Next

            objStreamWriter.Close()


            'make auto save for valid and invalid emails
            Dim sTime As String = Now.ToString
            sTime = Replace(sTime, ":", "-")
            sTime = Replace(sTime, "/", "-")

            If GetSetting("PowerEmailVerifier", "Settings", "SEOption", "no") = "yes" Then
                Dim sPath As String
                sPath = GetSetting("PowerEmailVerifier", "Settings", "SEPath", "")
                FileCopy(sFileName, sPath & "Unverified Emails Backup " & sTime & ".txt")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the rows recorded since the last call to two temp files, one for valid and one for
    ''' invalid results, then empties the index lists so an index is not written twice. Runs on each
    ''' timer tick and once more when a run ends.
    ''' </summary>
    Private Sub AutoSave()

        ' With the timer off, later ticks stop calling this method.
        If gbRegStatus = False Then
            'disable the timer completely
            'reg auto save feature for paid version only
            AutoSaveTimer.Enabled = False
            Exit Sub
        End If

        Dim bExists As Boolean
        'save valid emails to temp_ve.txt file - append if it already exists
        'save invalid emails to temp_ie.txt - append if it already exists
        Try
            'reset append status each time so new file bExists = False else true no matter what
            If System.IO.File.Exists(TempFilePath & "TempValidEmails.txt") = True Then
                bExists = True
            Else
                bExists = False
            End If

            ' With no valid rows pending, GoTo leaves the Try and goes straight to the invalid
            ' part.
            If AutoSaveValidList.Count = 0 Then GoTo saveinvalids

            ' Appends when the file already exists and creates it otherwise, so results gather
            ' across ticks.
            Dim objStreamWriter As New StreamWriter(TempFilePath & "TempValidEmails.txt", bExists)
            ' The header goes in only when the file is new, taken from row 0.
            If FirstRowContainsFeildNames And Not bExists Then
                objStreamWriter.WriteLine(VerifyList(0).RawAddressRecord)
            End If

            Dim r As Integer
            For r = 0 To AutoSaveValidList.Count - 1
                ' Rows are checked again by state; an index whose row is not valid and finished is
                ' not written and is dropped when the list is cleared.
                If VerifyList(AutoSaveValidList(r)).ValidAddress = True And VerifyList(AutoSaveValidList(r)).Finished = True Then
                    If ImportFileRecType = RecordType.PLAIN_TEXT Then
                        objStreamWriter.WriteLine(VerifyList(AutoSaveValidList(r)).EmailAddress)
                    Else
                        objStreamWriter.WriteLine(VerifyList(AutoSaveValidList(r)).RawAddressRecord)
                    End If
                End If
            Next

            objStreamWriter.Close()
            ' Clearing follows Close; if an exception skips it, the indexes stay in the list for
            ' the next call.
            AutoSaveValidList.Clear()

        Catch ex As Exception

        End Try

saveinvalids:
        Try

            'reset append status each time so new file bExists = False else true no matter what
            If System.IO.File.Exists(TempFilePath & "TempInValidEmails.txt") = True Then
                bExists = True
            Else
                bExists = False
            End If

            ' With nothing pending the method ends here and leaves the invalid file untouched.
            If AutoSaveInvalidList.Count = 0 Then Exit Sub

            Dim objStreamWriter As New StreamWriter(TempFilePath & "TempInValidEmails.txt", True)
            If FirstRowContainsFeildNames And Not bExists Then
                objStreamWriter.WriteLine(VerifyList(0).RawAddressRecord)
            End If

            Dim r As Integer
            For r = 0 To AutoSaveInvalidList.Count - 1
                If VerifyList(AutoSaveInvalidList(r)).ValidAddress = False And VerifyList(AutoSaveInvalidList(r)).Finished = True Then
                    If ImportFileRecType = RecordType.PLAIN_TEXT Then
                        objStreamWriter.WriteLine(VerifyList(AutoSaveInvalidList(r)).EmailAddress)
                    Else
                        objStreamWriter.WriteLine(VerifyList(AutoSaveInvalidList(r)).RawAddressRecord)
                    End If
                End If
            Next

            objStreamWriter.Close()
            AutoSaveInvalidList.Clear()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub AutoSaveTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoSaveTimer.Tick
        AutoSave()
    End Sub

    ''' <summary>
    ''' Reloads the word and domain exclusion lists, one entry per line, from files beside the
    ''' program; each list is cleared first, so a missing file leaves it empty.
    ''' </summary>
    Private Sub LoadRemoveLists()
        Try
            RemoveWordList.Clear()
            ' Without a word list the domain list below still loads.
            If File.Exists(Application.StartupPath & "\rwords.txt") Then
                ' False turns off byte-order-mark detection; Peek returns -1 at end of file, which
                ' ends the loop.
                Dim objStreamReader As New StreamReader(Application.StartupPath & "\rwords.txt", False)
                While objStreamReader.Peek <> -1
                    RemoveWordList.Add(objStreamReader.ReadLine)
                End While
                objStreamReader.Close()
            End If

        Catch ex As Exception
            ' A failure reading the word list shows the full exception text, while a failure in
            ' the domain part below shows nothing.
            MsgBox(ex.ToString)
        End Try

        ' A separate Try keeps a failure in the word list from stopping the domain list.
        Try
            RemoveDomainList.Clear()
            If File.Exists(Application.StartupPath & "\rdomains.txt") = False Then Exit Sub

            Dim objStreamReader As New StreamReader(Application.StartupPath & "\rdomains.txt", False)
            While objStreamReader.Peek <> -1
                RemoveDomainList.Add(objStreamReader.ReadLine)
            End While
            objStreamReader.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the address should be dropped, because a word-list entry appears anywhere
    ''' in it or a domain-list entry matches. Any exception counts as keep.
    ''' </summary>
    Private Function RemoveEmail(ByVal sEmail As String) As Boolean
        Try
            Dim i As Integer
            Dim sTest As String

            If UseWordExcludeList = True Then
                For i = 0 To RemoveWordList.Count - 1
                    sTest = RemoveWordList(i)
                    ' IndexOf is case-sensitive and matches in the local part as well as the
                    ' domain, so the entry info drops any address containing those four letters in
                    ' that case.
                    If sEmail.IndexOf(sTest) <> -1 Then Return True
                Next
            End If

            If UseDomainExcludeList = True Then
                For i = 0 To RemoveDomainList.Count - 1
                    sTest = RemoveDomainList(i)
                    ' The domain itself or one of its subdomains: "mail.com" leaves "gmail.com" be.
                    If sEmail.EndsWith("@" & sTest, StringComparison.OrdinalIgnoreCase) Or sEmail.EndsWith("." & sTest, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
            End If

        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Reads whether each exclusion list is in force, then removes every VerifyList row that
    ''' RemoveEmail rejects; if the lists were never loaded, nothing is removed.
    ''' </summary>
    Private Sub ProcessRemoveLists()
        ' GetSetting returns a string that Option Strict Off converts to the flag; a missing value
        ' falls back to False.
        UseDomainExcludeList = GetSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", False)
        UseWordExcludeList = GetSetting("PowerEmailVerifier", "Settings", "UseWordExcludeList", False)

        'do removes backwards
        Try
            ' Going from the end keeps unvisited indexes valid, since RemoveAt shifts later rows
            ' down: in three rows, removing row 2 leaves rows 0 and 1 where they were. Row 0 is
            ' tested too, header or not.
            For i As Integer = VerifyList.Count - 1 To 0 Step -1
                If RemoveEmail(VerifyList(i).EmailAddress) = True Then
                    VerifyList.RemoveAt(i)
                End If
            Next
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    Private Sub txtDebug_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtDebug.LinkClicked
        On Error Resume Next
        ' Opens the clicked link with the shell's default handler; a failure is ignored.
        Process.Start(e.LinkText)
    End Sub

    Private Sub PlayFinishedWav()
        Try
            Dim sPath As String = Application.StartupPath
            Dim objPlayer As New SoundPlayer
            objPlayer.SoundLocation = sPath & "\notify.wav"
            ' Play returns without waiting for the sound to end.
            objPlayer.Play()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the servers for a fixed address and shows how many came back, then the host of the
    ''' entry at index 1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim dpt() As SmtpServer = DnsQueryEx.QueryServers("someone@yahoo.com")
            Dim dp As SmtpServer = dpt(1)
            Dim op As String = dp.Server
            MsgBox(dpt.Length.ToString) '4 servers found
            MsgBox(op)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the server check for the row whose index is held in currentindex.
    ''' </summary>
    Private Sub NextServer()
        ProcessNextMxServer(currentindex)
    End Sub
    ''' <summary>
    ''' Tries each mail server of the address's domain in the order returned. A failure on any
    ''' server except the last jumps to the next one. The first success, or the failure on the last
    ''' server, is recorded, and then Exit For ends the loop, so each address is counted and marked
    ''' finished once. A lookup that fails leaves one empty entry, whose turn records the lookup's
    ''' error as the address's failure.
    ''' </summary>
    Private Sub ProcessNextMxServer(ByVal index As Integer)

        Try
            Dim dpt() As SmtpServer = {Nothing}
            Dim oLookupException As Exception = Nothing
            ' Catch oLookupException with no As clause stores the thrown exception in the local
            ' declared above, where the loop later rethrows it; dpt then keeps its single Nothing
            ' entry.
            Try
                dpt = DnsQueryEx.QueryServers(VerifyList(index).EmailAddress)
            Catch oLookupException
            End Try
            Dim tcl As Integer = 0
            Dim i As Integer

            ' An empty array from the lookup skips the loop, so the row is neither finished nor
            ' counted.
            For i = 0 To dpt.Length - 1
                Dim pl As SmtpServer = dpt(i)
                ' A fresh client and message are made per server, so SmtpConversation read after
                ' the Try holds only that server's session.
                Dim oClient As New SmtpClient
                Dim oMail As New SmtpMail("YOUR-EASENDMAIL-LICENSE-CODE")
                oMail.From = New MailAddress(FromEmail)
                'allow user specify an email name or rely on smtp server to respond

                Dim sName As String = "blank"

                Dim sEmail As String = ""
                sEmail = VerifyList(index).EmailAddress

                ' Only the recipient matters to the test; the subject, body and display name are
                ' fixed fillers.
                oMail.To.Add(New MailAddress(sName, sEmail))
                oMail.Subject = "no subject"
                'ind avant j'avais oublié de le mettre...
                oMail.Charset = m_arCharset(lstCharset.SelectedIndex, 1)
                oMail.TextBody = "no body"
                ' The HELO domain and MAIL FROM address are set on the server entry for this test.
                If pl IsNot Nothing Then
                    pl.HeloDomain = Helo
                    pl.MailFrom = FromEmail
                End If
                Try
                    ' The lookup's exception is handled by whichever Catch below matches its type,
                    ' just like a failure from a server.
                    If pl Is Nothing Then Throw oLookupException
                    ' Only asks the server to take the recipient (MAIL FROM, RCPT TO): no message
                    ' is sent.
                    oClient.TestRecipients(pl, oMail)
                    'sleep not needed with Verify command
                    Interlocked.Increment(m_nsuccess)
                    ' Reaching this line only means TestRecipients returned without an exception
                    ' from this server.
                    VerifyList(index).Comments = "250 Sender OK"
                    VerifyList(index).ValidAddress = True
                    If gbRegStatus = True Then AutoSaveValidList.Add(index)

                Catch oTerminatedException As SmtpTerminatedException
                    If i < dpt.Length - 1 Then Continue For
                    ' Line breaks become spaces so the server's text stays on one line in
                    ' Comments.
                    Dim sTemp As String = oTerminatedException.Message
                    sTemp = Replace(sTemp, vbCrLf, " ")

                    Interlocked.Increment(m_nfailure)
                    VerifyList(index).Comments = sTemp
                    VerifyList(index).ValidAddress = False
                    If gbRegStatus = True Then AutoSaveInvalidList.Add(index)

                Catch oServerException As SmtpServerException
                    If i < dpt.Length - 1 Then Continue For
                    ' ErrorMessage, not Message, supplies the recorded text here.
                    Dim sTemp As String = String.Format("{0}", oServerException.ErrorMessage)

                    sTemp = Replace(sTemp, vbCrLf, " ")

                    Interlocked.Increment(m_nfailure)
                    VerifyList(index).Comments = sTemp
                    VerifyList(index).ValidAddress = False
                    If gbRegStatus = True Then AutoSaveInvalidList.Add(index)

                Catch exSocket As System.Net.Sockets.SocketException
                    If i < dpt.Length - 1 Then Continue For
                    ' Format item {1} picks the second argument, so only the message is kept and
                    ' the error code is not shown.
                    Dim sTemp As String = String.Format("{1}", exSocket.ErrorCode, exSocket.Message)

                    sTemp = Replace(sTemp, vbCrLf, " ")

                    Interlocked.Increment(m_nfailure)
                    VerifyList(index).Comments = sTemp
                    VerifyList(index).ValidAddress = False
                    If gbRegStatus = True Then AutoSaveInvalidList.Add(index)

                Catch exWin32 As Win32Exception
                    If i < dpt.Length - 1 Then Continue For
                    ' As above, only Message reaches Comments.
                    Dim sTemp As String = String.Format("{1}", exWin32.ErrorCode, exWin32.Message)

                    sTemp = Replace(sTemp, vbCrLf, " ")

                    Interlocked.Increment(m_nfailure)
                    VerifyList(index).Comments = sTemp
                    VerifyList(index).ValidAddress = False
                    If gbRegStatus = True Then AutoSaveInvalidList.Add(index)


                    'both DNS and HELO timeout exceeded
                Catch oException As Exception
                    ' The general Exception catch takes what the typed handlers above do not,
                    ' including a rethrown lookup error of another type.
                    If i < dpt.Length - 1 Then Continue For
                    Dim sTemp As String = String.Format("{0}", oException.Message)
                    sTemp = Replace(sTemp, vbCrLf, " ")
                    Interlocked.Increment(m_nfailure)
                    VerifyList(index).Comments = sTemp
                    VerifyList(index).ValidAddress = False
                    If gbRegStatus = True Then AutoSaveInvalidList.Add(index)

                End Try
                'here maybe should sleep to be more netiquette.

                VerifyList(index).Finished = True
                'After checking is completed, add to email message queue for processing
                Try
                    ' For an empty lookup entry pl is Nothing, so reading pl.Server throws after
                    ' TimeFinished is set; the handler below still enqueues the row, with MxServer
                    ' and SessionLog left unset.
                    VerifyList(index).TimeFinished = Now.ToLongTimeString
                    VerifyList(index).MxServer = pl.Server
                    VerifyList(index).SessionLog = oClient.SmtpConversation
                    ' The lock keeps enqueues from threads finishing at the same time from
                    ' overlapping.
                    SyncLock EmailQueue
                        EmailQueue.Enqueue(index)
                    End SyncLock
                Catch ex1 As Exception
                    SyncLock EmailQueue
                        EmailQueue.Enqueue(index)
                    End SyncLock
                End Try

                Try
                    ' tcl is the count of real addresses: 101 rows with a header row give 100, so
                    ' the call whose Interlocked.Increment returns 100 runs the wrap-up.
                    If FirstRowContainsFeildNames Then
                        tcl = VerifyList.Count - 1
                    Else
                        tcl = VerifyList.Count
                    End If

                    ' This runs once per finished address, after its row is queued; the wrap-up
                    ' happens once, on the window's thread, when the sent count reaches the number
                    ' of real addresses of a run that was not stopped.
                    If Interlocked.Increment(m_nsent) = tcl And Not m_bcancel Then
                        ' Invoke blocks this thread until the window's thread has run the lambda.
                        Me.Invoke(New MethodInvoker(Sub()
                        Timer2.Enabled = False
                        UpdateStats()

                        tbStart.Enabled = False
                        tbStop.Enabled = False
                        tbReset.Enabled = True
                        tbSettings.Enabled = True
                        BarButtonItem4.Enabled = True
                        Me.ProgressBarStatusBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                        SaveCurrentVerifyLog()
                        AddToEventLog("Verify Process Finished...")

                        'end the timer object
                        AutoSaveTimer.Enabled = False
                        ' A last AutoSave writes the rows collected since the final tick.
                        AutoSave()

                        EnableSorting()
                        PlayFinishedWav()
                        End Sub))
                    End If
                Catch
                End Try

                Exit For
            Next
        Catch ex As Exception
            ' A stopped run's threads may still return after Reset has emptied the list.
            If Not m_bcancel Then MsgBox(ex.ToString)
        End Try

    End Sub


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next 'in production is ok

        ' Registration is checked first, so gbRegStatus is set before the other startup steps and
        ' before any save reads it.
        Call CheckRegistration()

        LoadFormState()

        LoadTheme()

        sbPanel1.Caption = "Emails: 0"
        sbCheckedEmails.Caption = "Checked Emails: 0"
        sbValidEmails.Caption = "Valid Emails: 0"
        sbInvalidEmails.Caption = "Unverified Emails: 0"

        Timer1.Interval = 1000 '125 slow works on 64 bit vista home OS with 120 delay on 2gb 1.7 proc. 1gb 1.7 processor can handle 75 interval with no ui freeze up
        Timer2.Interval = 750

        InitCharset()

        lvVerifyResults.Select()

        ' DoEvents handles pending window messages before Load returns.
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Each theme handler applies one skin by name and checks its own menu item while unchecking
    ''' the other eight, so exactly one of the nine items is checked.
    ''' </summary>
    Private Sub mnuThemeTheAsphaltWorld_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeTheAsphaltWorld.ItemClick
        On Error Resume Next

        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("The Asphalt World")
        mnuThemeTheAsphaltWorld.Checked = True
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeiMaginary_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeiMaginary.ItemClick
        On Error Resume Next

        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("iMaginary")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = True
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeBlack_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeBlack.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Black")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = True
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeBlue_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeBlue.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Blue")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = True
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub

    Private Sub mnuThemeOffice2007Blue_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeOffice2007Blue.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Office 2007 Blue")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = True
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeOffice2007Silver_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeOffice2007Silver.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Office 2007 Silver")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = True
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeOffice2007Black_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeOffice2007Black.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Office 2007 Black")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = True
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = False
    End Sub

    Private Sub mnuThemeLilian_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeLilian.ItemClick
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Lilian")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = True
        mnuThemeCarmel.Checked = False
    End Sub
    Private Sub mnuThemeCarmel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThemeCarmel.ItemClick
        ' The Carmel menu item applies the skin named Caramel.
        DefaultLookAndFeel1.LookAndFeel.SetSkinStyle("Caramel")
        mnuThemeTheAsphaltWorld.Checked = False
        mnuThemeiMaginary.Checked = False
        mnuThemeBlack.Checked = False
        mnuThemeBlue.Checked = False
        mnuThemeOffice2007Silver.Checked = False
        mnuThemeOffice2007Black.Checked = False
        mnuThemeOffice2007Blue.Checked = False
        mnuThemeLilian.Checked = False
        mnuThemeCarmel.Checked = True
    End Sub
End Class
