' Handles the main form's log actions: printing or previewing the results tree, writing VerifyList
' to a comma-separated file, opening that file in a viewer, and saving a timestamped session log
' when settings allow. VerifyList, a list of EmailRecord, is the state every export path reads.
' ExportCurrentVerifiedResultsToExcel is the one writer behind both the viewer's temporary file
' and the saved session log. Option Compare Text makes the Select Case in LoadTheme and the Like
' test in CsvField ignore letter case.
Option Compare Text

Imports System.IO
Imports System.Net.Sockets
Imports EASendMail
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Protected Delegate Sub AddToVerifiedListDelegate(ByVal Line As Object(), ByVal ListIndex As Long)

    Enum RecordType
        ONE_ADDRESS_PER_LINE = 1
        DELIMITED = 2
        PLAIN_TEXT = 3
        MAIL_LIST_FORMAT = 4
    End Enum

    Protected Delegate Sub SetProgressBarValueDelegate(ByVal val As Integer)
    Protected Delegate Sub SetStatusBarCheckedEmailsValueDelegate(ByVal val As Integer)
    Protected Delegate Sub SetStatusBarValidEmailsValueDelegate(ByVal val As Integer)

    ''' <summary>
    ''' Marks the menu item for the stored theme name and unchecks the default item for every other
    ''' match. A name that matches no case leaves the menu as it is. With Option Compare Text,
    ''' "caramel" still matches the "Caramel" case.
    ''' </summary>
    Private Sub LoadTheme()
        On Error Resume Next

        ' GetSetting returns the last argument when the key has never been saved, so a first run
        ' selects Office 2007 Blue.
        Dim CurrentTheme As String = GetSetting("PowerEmailVerifier", "Settings", "Theme", "Office 2007 Blue")
        Select Case CurrentTheme
            Case "Caramel"
                mnuThemeCarmel.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "Lilian"
                mnuThemeLilian.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "Office 2007 Blue"
                mnuThemeOffice2007Blue.Checked = True
            Case "Office 2007 Black"
                mnuThemeOffice2007Black.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "Office 2007 Silver"
                mnuThemeOffice2007Silver.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "Black"
                mnuThemeBlack.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "Blue"
                mnuThemeBlue.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "The Asphalt World"
                mnuThemeTheAsphaltWorld.Checked = True
                mnuThemeOffice2007Blue.Checked = False
            Case "iMaginary"
                mnuThemeOffice2007Blue.Checked = False
                mnuThemeiMaginary.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The menu opens at a fixed offset from the form's top-left corner: with the form at (100,
    ''' 50), it opens at (442, 153).
    ''' </summary>
    Private Sub tbLogs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbLogs.ItemClick

        On Error Resume Next
        Dim p As New System.Drawing.Point
        p.X = 342 + Me.Left
        p.Y = 103 + Me.Top
        Me.ContextMenuLogs.Show(p)
    End Sub

    Private Sub PrintVerifyLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintVerifyLogToolStripMenuItem.Click
        On Error Resume Next
        ' An empty tree is reported before the printing check, so the user hears about missing
        ' results first.
        If lvVerifyResults.Nodes.Count = 0 Then
            MsgBox("There are no results to print!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' IsPrintingAvailable reports whether the printing library can be loaded; when it can't,
        ' the message replaces the print call.
        If lvVerifyResults.IsPrintingAvailable = False Then
            MessageBox.Show("The 'DevExpress.XtraPrinting.v6.2.dll' is not found", "Error")
            Return
        End If

        lvVerifyResults.Print()
    End Sub

    Private Sub PrintPreviewVerifyResultsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewVerifyResultsToolStripMenuItem.Click
        On Error Resume Next
        If lvVerifyResults.Nodes.Count = 0 Then
            MsgBox("There are no results to print!", MsgBoxStyle.Information)
            Exit Sub
        End If

        If lvVerifyResults.IsPrintingAvailable = False Then
            MessageBox.Show("The 'DevExpress.XtraPrinting.v6.2.dll' is not found", "Error")
            Return
        End If

        lvVerifyResults.ShowPrintPreview()
    End Sub

    Private Sub ToolStripMenuExportToExcelFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuExportToExcelFormat.Click
        ExportExcel()
    End Sub

    Private Sub mnuViewCurrentVerifiedResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewCurrentVerifiedResults.Click
        ViewCurrentVerifiedResults()
    End Sub

    Private Sub ViewPreviouslySavedVerifiedResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewPreviouslySavedVerifiedResults.Click
        Dim CSVLogViewer As New frmCSV_Viewer
        CSVLogViewer.Text = "Log Viewer"
        CSVLogViewer.ShowDialog()

    End Sub

    ''' <summary>
    ''' Writes the current results to templog.txt in the application folder and opens that file
    ''' modally in the CSV viewer. The file is rewritten on each call.
    ''' </summary>
    Private Sub ViewCurrentVerifiedResults()
        On Error Resume Next
        Dim TempLog As String = Application.StartupPath & "\templog.txt"
        If VerifyList.Count = 0 Then
            MsgBox("No results to view!,", MsgBoxStyle.Information)
            Exit Sub
        End If

        If File.Exists(TempLog) Then
            File.Delete(TempLog)
        End If

        ExportCurrentVerifiedResultsToExcel(TempLog)
        Dim CSVLogViewer As New frmCSV_Viewer
        CSVLogViewer.LoadSessionLog(TempLog)
        CSVLogViewer.Text = "Verified Results Log"
        CSVLogViewer.ShowDialog()

    End Sub

    Private Sub ExportCurrentVerifiedResultsToExcel(ByVal FileName As String)
        On Error Resume Next
        Dim Sw As New StreamWriter(FileName, False)
        ' A file that cannot be opened is reported.
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical)
        Dim Header As String = "Email,Status,Comments,MX Server,Time Finished"
        Sw.WriteLine(Header)
        Dim CurrentLine As String
        Dim Status As String
        For L As Integer = 0 To VerifyList.Count - 1
            If VerifyList(L).ValidAddress = True Then
                Status = "VALID"
            Else
                Status = "IN-VALID"
            End If
            CurrentLine = VerifyList(L).EmailAddress & "," & Status & "," & CsvField(VerifyList(L).Comments) & "," & VerifyList(L).MxServer & "," & VerifyList(L).TimeFinished
            ' Unfinished records are skipped, so the file can hold fewer rows than VerifyList.
            ' The header row of field names is marked Finished but is no address.
            If VerifyList(L).Finished = True And Not (L = 0 And FirstRowContainsFeildNames) Then            'Only write Addresses that have been verified
                Sw.WriteLine(CurrentLine)
            End If
        Next
        ' Closing flushes the writer's buffer and releases the file so the viewer can open it
        ' next.
        Sw.Close()
    End Sub

    ''' <summary>
    ''' The comments hold the server's reply: one with a comma or a quote is quoted, its quotes
    ''' doubled, so it stays one column when the file is read back.
    ''' </summary>
    Private Function CsvField(ByVal Text As String) As String
        ' The pattern matches any text holding a comma or a double quote: say "hi", ok becomes
        ' "say ""hi"", ok", while 250 OK is returned unchanged.
        If Text Like "*[,""]*" Then Return """" & Replace(Text, """", """""") & """"
        Return Text
    End Function

    Private Sub mnuExclusions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim ExcludeListsDialog As New frmExcludeLists
        ExcludeListsDialog.ShowDialog()
    End Sub

    Private Sub tbExclude_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbExclude.ItemClick
        Dim ExcludeListsDialog As New frmExcludeLists
        ExcludeListsDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves a session log only when there are records and the SaveLogs setting parses as True; the
    ''' default "False" turns saving off. The file goes under LogPath with a name like Session Log
    ''' 9-2 2007 11-22-33 PM.csv. Each save gets a new file unless two saves land in the same
    ''' second.
    ''' </summary>
    Private Sub SaveCurrentVerifyLog()
        On Error Resume Next
        If VerifyList.Count = 0 Then Exit Sub
        Dim SaveIt As Boolean = CBool(GetSetting("PowerEmailVerifier", "Settings", "SaveLogs", CStr(False)))
        If SaveIt = False Then Exit Sub
        Dim SavePath As String = GetSetting("PowerEmailVerifier", "Settings", "LogPath", "")
        ' The backslash is added only if it is missing, so C:\Logs and C:\Logs\ both give
        ' C:\Logs\Session Log ....
        If SavePath.EndsWith("\") = False Then SavePath = SavePath & "\"
        SavePath = SavePath & "Session Log " & GetFileTimeStamp() & ".csv"
        'Write the File
        ExportCurrentVerifiedResultsToExcel(SavePath)
    End Sub

    ''' <summary>
    ''' Builds a stamp from the current date and time that can go in a file name; colons are
    ''' replaced because Windows file names cannot contain them. ToLongTimeString follows the
    ''' current culture, so the time part may lack AM/PM.
    ''' </summary>
    Private Function GetFileTimeStamp() As String
        Dim Time, Suffix As String
        Suffix = ""
        Time = ""
        On Error Resume Next
        Time = Now.ToLongTimeString  'i.e ; 11:22:33 PM
        Time = Replace(Time, ":", "-")  ' == 11-22-33 PM
        Suffix = Now.Month & "-" & Now.Day & " " & Now.Year & " " & Time     'Month-Day Year 9-2-2007 11-22-33 PM
        GetFileTimeStamp = Suffix
    End Function

    Private Sub mnuHelpTips_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuHelpTips.ItemClick
        Dim frmTips1 As New frmTips
        frmTips1.ShowDialog()

    End Sub

    Private Sub mnuCheckOne_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCheckOne.ItemClick
        Dim frmOne As New frmCheckOne
        frmOne.ShowDialog()
    End Sub

End Class

''' <summary>
''' Holds the data for one address in VerifyList; the export reads EmailAddress, ValidAddress,
''' Comments, MxServer, TimeFinished and Finished. SessionLog starts as Nothing, unlike the other
''' strings, and each record gets its own MxServers list.
''' </summary>
Public Class EmailRecord
    Public EmailAddress As String = ""
    Public Comments As String = ""
    Public MxServer As String = ""
    Public RawAddressRecord As String = ""
    Public SessionLog As String
    Public ValidAddress As Boolean = False
    Public Finished As Boolean = False
    Public TimeFinished As String = ""
    Public MxServers As New List(Of String)
    Public OnLastMxServer As Boolean = False
    Public MxServerIndex As Integer = 0

End Class
