' Merges the email address files listed in lvEmailAddressFiles into the file named in
' txtTargetFile, then has the SortSol1 control sort that file in place, optionally dropping
' duplicates. cmdAdd and cmdBrowse fill in the sources and target, and cmdStart checks both, calls
' MergeFiles, loads a sort profile and runs the sort. While sorting, SortSol1_SortPercentage
' drives the progress bar, and the final record count goes into txtEmails. A timer can fade the
' form out and close it.
Imports System.IO
Public Class frmTools
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim WithEvents Timer As New System.Timers.Timer
    Dim blnClose As Boolean = False

    ''' <summary>
    ''' Each tick lowers Opacity by 0.1. From 1.0, nine ticks leave about 0.1, which is still above
    ''' 0.05, so the tenth tick takes it to about zero and closes the form.
    ''' </summary>
    Private Sub Timer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed


        On Error Resume Next
        Opacity = Opacity - 0.1
        If Opacity < 0.05 Then
            blnClose = True
            Close()
        End If
        
    End Sub

    Private Sub frmTools_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load



    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' The profile names the same path as InputFile and OutputFile, so the sort overwrites the
    ''' merged file. The file is read as comma-delimited with CR LF record ends and sorted ascending
    ''' on its first key.
    ''' </summary>
    Private Sub LoadProfileSortAsc(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler

        SortSol1.Profile = "InputFile(" & sSourcefile & ")" & vbCrLf & "OutputFile(" & sSourcefile & ")" & vbCrLf & "Drives(c:)" & vbCrLf & "FILETYPE(DELIMITED, "","", " & _
                            """0x0D,0x0A"")" & vbCrLf & "KEY(Generic,ASC,1,0,0)"
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)
    End Sub

    Private Sub LoadProfileSortAscRemoveDups(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler

        ' Same as LoadProfileSortAsc, plus duplicate filters on keys and on whole records.
        SortSol1.Profile = "InputFile(" & sSourcefile & ")" & vbCrLf & "OutputFile(" & sSourcefile & ")" & vbCrLf & "Drives(c:)" & vbCrLf & "FILETYPE(DELIMITED, "","", " & _
                            """0x0D,0x0A"")" & vbCrLf & "KEY(Generic,ASC,1,0,0)FILTER(DUPLICATES,KEYS)" & vbCrLf & "FILTER(DUPLICATES,RECORD)"
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)
    End Sub

    Private Sub LoadProfileRemoveDups(ByVal sSourcefile As String)
        On Error GoTo ErrorHandler

        ' Has no FILETYPE or KEY lines, only the whole-record duplicate filter.
        SortSol1.Profile = "InputFile(" & sSourcefile & ")" & vbCrLf & "OutputFile(" & sSourcefile & ")" & vbCrLf & "Drives(c:)" & vbCrLf & "FILTER(DUPLICATES,RECORD)"
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)

    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        On Error GoTo ErrorHandler

        If lvEmailAddressFiles.Items.Count = 0 Then
            MsgBox("Please add address file", MsgBoxStyle.Information)
            Exit Sub
        End If

        If txtTargetFile.Text = "" Then
            MsgBox("Please specify file to save processed emails to", MsgBoxStyle.Information)
            Exit Sub
        End If

        If Not MergeFiles() Then Exit Sub

        ' Only the combination of "sort" ticked and "remove duplicates" unticked takes the plain
        ' sort. Every other combination, including both unticked, uses the
        ' sort-and-remove-duplicates profile.
        If chkRemoveDups.Checked = False And chkSortAsc.Checked = True Then
            LoadProfileSortAsc(txtTargetFile.Text)

            SortSol1.Sort()

        Else

            LoadProfileSortAscRemoveDups(txtTargetFile.Text)
            SortSol1.Sort()
        End If
        ' The count is read from the target after sorting, so it reflects any removed duplicates.
        txtEmails.Text = CStr(SharedProcedures.GetRecordCount(txtTargetFile.Text))
        MsgBox("Finished Processing Emails!", MsgBoxStyle.Exclamation)
        ProgressBar1.Value = 0
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Information)

    End Sub

    Private Sub SortSol1_SortPercentage(ByVal sender As Object, ByVal e As AxSORTSOLXLib._DSortSolEvents_SortPercentageEvent) Handles SortSol1.SortPercentage

        ProgressBar1.Value = e.percentage

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        Dim oListItem As ListViewItem
        Dim sEmails As String
        Dim iCount As Short
        Dim sFileName As String

        OpenFileDialog1.Title = "Select email address file"
        OpenFileDialog1.Filter = "Extracted Email Files|*.txt"
        ' Cleared so that cancelling the dialog returns an empty name and no file is added.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()

        sFileName = OpenFileDialog1.FileName

        If sFileName = "" Then Exit Sub

        If lvEmailAddressFiles.Items.Count <> 0 Then

            ' The names must match exactly, so the same file given under a differently cased path
            ' is not caught.
            For iCount = 0 To (lvEmailAddressFiles.Items.Count - 1)
                If lvEmailAddressFiles.Items.Item(iCount).Text = sFileName Then
                    MsgBox("File has already been loaded", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next

        End If

        Try

            ' The item is added before its count is read, so if GetRecordCount fails, the empty
            ' Catch leaves the file listed without a count.
            oListItem = New ListViewItem(sFileName, 0)
            lvEmailAddressFiles.Items.Add(oListItem)
            sEmails = CStr(SharedProcedures.GetRecordCount(sFileName))
            oListItem.SubItems.Add(sEmails)

        Catch

        End Try

    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        Dim iCount As Short

        On Error Resume Next


        ' Only the first selected item is removed. Leaving the loop right after RemoveAt keeps it
        ' from reading indexes that shifted down.
        For iCount = 0 To (lvEmailAddressFiles.Items.Count - 1)

            If lvEmailAddressFiles.Items(iCount).Selected = True Then

                lvEmailAddressFiles.Items.RemoveAt(iCount)
                Exit Sub

            End If

        Next iCount
    End Sub

    ''' <summary>Returns False once it has shown why the merge failed; a failed single-file copy
    ''' throws to the caller.</summary>
    Private Function MergeFiles() As Boolean

        Dim iCount As Short
        Dim reader As StreamReader
        Dim writer As StreamWriter

        Dim sReadString As String
        Dim e As Exception

        ' A single source is copied directly rather than read line by line.
        If lvEmailAddressFiles.Items.Count = 1 Then
            FileCopy(lvEmailAddressFiles.Items.Item(0).Text, txtTargetFile.Text)
            Return True
        End If
        Try

            ' The writer is opened with append set to False, so an existing target is truncated.
            writer = New StreamWriter(txtTargetFile.Text, False)

            For iCount = 0 To (lvEmailAddressFiles.Items.Count - 1)

                reader = New StreamReader(lvEmailAddressFiles.Items.Item(iCount).Text, False)

                ' Copying line by line with WriteLine ends every source's last line with a
                ' newline, so the last address of one file never runs into the first address of
                ' the next.
                Do While reader.Peek <> -1
                    sReadString = reader.ReadLine
                    writer.WriteLine(sReadString)

                Loop

                reader.Close()
            Next iCount

            writer.Close()
            Return True

        Catch e

            ' Either stream may still be Nothing, depending on where the failure happened.
            If reader IsNot Nothing Then reader.Close()
            If writer IsNot Nothing Then writer.Close()
            MsgBox(e.ToString, MsgBoxStyle.OkOnly)
            Return False
        End Try

    End Function

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        Dim sFileName As String

        On Error Resume Next

        SaveFileDialog1.Title = "Select email address filename"
        SaveFileDialog1.Filter = "Email Address Files|*.txt"
        SaveFileDialog1.FileName = ""

        SaveFileDialog1.ShowDialog()
        sFileName = SaveFileDialog1.FileName

        If Not sFileName = "" Then
            txtTargetFile.Text = sFileName
        End If

    End Sub

    Private Sub lvEmailAddressFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvEmailAddressFiles.SelectedIndexChanged

        Dim iCount As Short

        On Error Resume Next

        ' The tooltip belongs to the whole list view. When several items are selected, the last
        ' one in the list sets the text that is shown.
        For iCount = 0 To lvEmailAddressFiles.Items.Count - 1

            If lvEmailAddressFiles.Items.Item(iCount).Selected = True Then

                ToolTip1.SetToolTip(lvEmailAddressFiles, lvEmailAddressFiles.Items.Item(iCount).Text)

            End If

        Next

    End Sub

    Private Sub frmTools_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        On Error Resume Next


    End Sub
End Class
