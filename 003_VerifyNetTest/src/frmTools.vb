' Merges a list of user-chosen email address text files into one target file, then hands that file
' to a SortSolution object that sorts it and/or filters duplicate records according to a profile
' string. ProcessFile checks the inputs and calls MergeFiles. It then builds a profile with a
' LoadProfile method and starts Sort. The sort object's Finished, ErrorOccurred and progress
' events re-enable the Process button and update the status bar. The first close is cancelled so a
' timer can fade the form out; only the timer's last step really closes it. Option Compare Text
' makes string comparisons here case-insensitive.
Option Compare Text

Public Class frmTools

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Started by the Closing handler with SynchronizingObject set to the form, so Elapsed runs on
    ''' the UI thread.
    ''' </summary>
    Dim WithEvents Timer As New System.Timers.Timer
    ''' <summary>
    ''' Set only by the last fade step; while False, every close attempt is cancelled and becomes
    ''' the fade.
    ''' </summary>
    Dim blnClose As Boolean = False
    Private WithEvents oSortSolutionNET As New Sort_Solution.NET_Lib.SortSolution
    Private Sub Timer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        ' From full opacity, ten ticks of 0.1 bring it below 0.05, so the fade lasts about 600 ms
        ' at the 60 ms interval.
        Me.Opacity = Me.Opacity - 0.1

        ' blnClose must be set before Close, or the Closing handler would cancel this close and
        ' restart the timer.
        If Me.Opacity < 0.05 Then blnClose = True : Timer.Enabled = False : Me.Close()
    End Sub
    Private Sub LoadProfileSortAsc(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler


        ' Input and output are the same file, so the sort rewrites the merged target in place;
        ' records are comma-delimited with CR LF line ends.
        oSortSolutionNET.Profile = "InputFile(" & sSourcefile & ")" & vbNewLine & _
                        "OutputFile(" & sSourcefile & ")" & vbNewLine & "Drives(c:)" & vbNewLine & _
                        "FILETYPE(DELIMITED, "","", ""0x0D,0x0A"")" & vbNewLine & _
                        "KEY(Generic,ASC,1,0,0)"

        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)

    End Sub
    Private Sub LoadProfileSortAscRemoveDups(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler

        ' Same as LoadProfileSortAsc, with FILTER(DUPLICATES,...) entries added to the profile.
        oSortSolutionNET.Profile = "InputFile(" & sSourcefile & ")" & vbNewLine & _
                       "OutputFile(" & sSourcefile & ")" & vbNewLine & "Drives(c:)" & vbNewLine & _
                       "FILETYPE(DELIMITED, "","", ""0x0D,0x0A"")" & vbNewLine & _
                       "KEY(Generic,ASC,1,0,0)FILTER(DUPLICATES,KEYS)" & vbNewLine & "FILTER(DUPLICATES,RECORD)"

        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)

    End Sub
    Private Sub LoadProfileRemoveDups(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler
        ' Only filters duplicate records; it gives no FILETYPE or KEY entry.
        oSortSolutionNET.Profile = "InputFile(" & sSourcefile & ")" & vbNewLine & _
                         "OutputFile(" & sSourcefile & ")" & vbNewLine & "Drives(c:)" & vbNewLine & _
                         "FILTER(DUPLICATES,RECORD)"


        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)
    End Sub

    ''' <summary>Returns False once it has shown why the merge failed; a failed single-file copy
    ''' throws to the caller.</summary>
    Private Function MergeFiles() As Boolean
        Dim s As String
        Dim sw As System.IO.StreamWriter
        Dim sr As System.IO.StreamReader

        ' With one file the merge is a plain copy over the target; FileCopy is outside the Try, so
        ' its failure reaches ProcessFile's error handler.
        If lvEmailAddressFiles.Items.Count = 1 Then
            FileCopy(lvEmailAddressFiles.Items(0).Text, txtTargetFile.Text)
            Return True
        End If

        Try
            ' False means no append: the target is truncated first, so files of 3 and 2 lines give
            ' a 5-line target in list order.
            sw = New System.IO.StreamWriter(txtTargetFile.Text, False)

            For i As Int16 = 0 To lvEmailAddressFiles.Items.Count - 1
                ' The False argument turns off byte-order-mark detection.
                sr = New System.IO.StreamReader(lvEmailAddressFiles.Items(i).Text, False)

                ' Peek returns -1 at end of stream; WriteLine adds a line end, so a source whose
                ' last line lacks one still starts the next file on a new line.
                While sr.Peek <> -1

                    s = sr.ReadLine
                    sw.WriteLine(s)
                End While

                sr.Close()
            Next


            sw.Close()
            Return True
        Catch ex As Exception
            ' Releases both file handles so the user can retry after the message.
            If sr IsNot Nothing Then sr.Close()
            If sw IsNot Nothing Then sw.Close()
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    'open full file path in tooltip
    Private Sub lvEmailAddressFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvEmailAddressFiles.SelectedIndexChanged
        On Error Resume Next
        ' With several items selected, the last selected path ends up in the tooltip.
        For i As Int16 = 0 To lvEmailAddressFiles.Items.Count - 1
            If lvEmailAddressFiles.Items(i).Selected = True Then
                ToolTip1.SetToolTip(lvEmailAddressFiles, lvEmailAddressFiles.Items(i).Text)
            End If
        Next
    End Sub

    Private Sub frmTools_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Cancels the close and starts the fade; the real close comes from Timer_Elapsed once
        ' blnClose is True.
        If blnClose = False Then
            e.Cancel = True
            Timer.Interval = 60
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If
    End Sub


    Private Sub AddFile()
        Dim sFile As String

        OpenFileDialog1.Title = "Select email address file"

        OpenFileDialog1.Filter = "Extracted Email Files|*.txt"

        ' Cleared so that cancelling the dialog returns an empty name and no file is added.
        OpenFileDialog1.FileName = ""

        ' The dialog result is ignored; an empty FileName is what signals a cancel.
        OpenFileDialog1.ShowDialog()

        sFile = OpenFileDialog1.FileName

        If sFile = "" Then
            Exit Sub
        End If

        'check for duplicate file, can't add duplicate files
        If lvEmailAddressFiles.Items.Count <> 0 Then
            For j As Int16 = 0 To lvEmailAddressFiles.Items.Count - 1

                ' Under Option Compare Text, C:\A.txt and c:\a.txt count as the same file.
                If lvEmailAddressFiles.Items(j).Text = sFile Then
                    MsgBox("File has already been loaded", MsgBoxStyle.Information)
                    Exit Sub

                End If
            Next
        End If
        Dim iRecordCount As String

        Try
            ' The item is added before counting, so if GetRecordCount throws, the file stays
            ' listed without a count column and the empty Catch hides the error.
            Dim lvFileItem As New System.Windows.Forms.ListViewItem(sFile, 0)
            lvEmailAddressFiles.Items.Add(lvFileItem)
            iRecordCount = GetRecordCount(sFile)
            lvFileItem.SubItems.Add(iRecordCount)
        Catch
        End Try
    End Sub


    Private Sub RemoveFile()
        'remove selected file
        On Error Resume Next
        For i As Int16 = 0 To lvEmailAddressFiles.Items.Count - 1
            If lvEmailAddressFiles.Items(i).Selected = True Then
                ' Removes only the first selected item and exits at once, so the loop never uses
                ' indexes shifted by RemoveAt.
                lvEmailAddressFiles.Items.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub Browse()
        Dim sFile As String
        On Error Resume Next

        SaveFileDialog1.Title = "Select email address filename"

        SaveFileDialog1.Filter = "Email Address Files|*.txt"

        SaveFileDialog1.FileName = ""

        SaveFileDialog1.ShowDialog()

        sFile = SaveFileDialog1.FileName

        ' Cancelling the dialog leaves the previous target unchanged.
        If sFile <> "" Then
            txtTargetFile.Text = sFile
        End If

    End Sub

    Private Sub ProcessFile()
        On Error GoTo ErrorHandler
        If lvEmailAddressFiles.Items.Count = 0 Then
            MsgBox("Please add address file", MsgBoxStyle.Information)
            Exit Sub
        End If

        If txtTargetFile.Text = "" Then
            MsgBox("Please specify file to save processed emails to", MsgBoxStyle.Information)
            Exit Sub
        End If

        sbProgressBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        ' A False result has already shown its message, and the button is not yet disabled, so
        ' nothing needs restoring.
        If Not MergeFiles() Then Exit Sub
        ' Stays disabled until the Finished or ErrorOccurred handler, or the error handler below,
        ' turns it back on, so a second run cannot start while the sort is working on the target.
        tbProcess.Enabled = False

        ' Only "sort ascending" without "remove duplicates" uses the plain sort profile; every
        ' other checkbox combination, both unchecked included, uses the sort-and-filter profile.
        If chkRemoveDups.Checked = False And chkSortAsc.Checked = True Then
            LoadProfileSortAsc(txtTargetFile.Text)
            ' Finished or ErrorOccurred reports the outcome and turns tbProcess back on.
            oSortSolutionNET.Sort()
            Exit Sub

        End If

        LoadProfileSortAscRemoveDups(txtTargetFile.Text)
        oSortSolutionNET.Sort()

        Exit Sub
ErrorHandler:
        tbProcess.Enabled = True
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Processing Error")
    End Sub


    Private Sub oSortSolutionNET_ErrorOccurred(ByVal Mess As String) Handles oSortSolutionNET.ErrorOccurred
        tbProcess.Enabled = True
        MsgBox(Mess, MsgBoxStyle.Critical, "Processing Error")

    End Sub
    Private Sub oSortSolutionNET_Finished(ByVal stats As Sort_Solution.NET_Lib.SortSolution.SortStats) Handles oSortSolutionNET.Finished
        On Error Resume Next
        ' Counts the target again after the sort, so the caption shows what remains after any
        ' duplicate filtering.
        sbEmails.Caption = "Processed Emails: " & GetRecordCount(Me.txtTargetFile.Text)
        tbProcess.Enabled = True
        MsgBox("Finished Processing Emails!", MsgBoxStyle.Exclamation)

        ' Set only after the message box is dismissed.
        sbProgressBar.EditValue = 100
    End Sub

    Private Sub oSortSolutionNET_MergeProgress(ByVal Percent As Integer) Handles oSortSolutionNET.MergeProgress
        On Error Resume Next
        ' Merge and sort progress both write to the same bar.
        sbProgressBar.EditValue = Percent

    End Sub

    Private Sub oSortSolutionNET_SortProgress(ByVal Percent As Integer) Handles oSortSolutionNET.SortProgress
        On Error Resume Next
        sbProgressBar.EditValue = Percent
    End Sub

    Private Sub tbRemoveFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbRemoveFile.ItemClick
        RemoveFile()
    End Sub

    Private Sub tbAddFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbAddFile.ItemClick
        AddFile()
    End Sub

    Private Sub tbExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbExit.ItemClick
        ' Close goes through the Closing handler, so Exit also fades the form out.
        Me.Close()
    End Sub

    Private Sub tbProcess_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbProcess.ItemClick
        ProcessFile()
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Browse()
    End Sub

    Private Sub tbReset_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbReset.ItemClick
        ResetProject()
    End Sub

    Private Sub ResetProject()
        ' Clears the list, target and status but leaves both checkboxes as they were.
        On Error Resume Next
        sbProgressBar.EditValue = 0
        sbProgressBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        lvEmailAddressFiles.Items.Clear()
        sbEmails.Caption = "Processed Emails: 0"
        txtTargetFile.Text = ""

    End Sub
End Class
