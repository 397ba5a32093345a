' Shows a comma-separated file as a padded text grid in a rich text box, and lets the user edit,
' search, restyle, save and print that text. A path from the command line at Load, the open dialog
' or LoadSessionLog goes to LoadFile. LoadFile opens the file and calls nextRow until it returns
' False, keeping each parsed row array in mFileCol; it then sizes every column with
' GetMaxColumnLength and writes header, divider and data lines. CSVnextRow splits one line per
' call and raises mColumnCount, which LoadFile resets for each file. Window bounds are tracked in
' twips, saved to per-user settings on Disposed and read back on Load; Option Compare Text makes
' string comparisons here ignore case.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility

Public Class CSVLogViewer

    '
    '********************************** Properties *********************************


    Public Property DocumentText() As String
        Get
            ' Reads and writes the whole text of the text box, so setting it replaces any grid
            ' LoadFile wrote.
            DocumentText = txtTextMessage.Text
        End Get

        Set(ByVal Value As String)
            txtTextMessage.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Character offset in txtTextMessage where the next printed page starts; BeginPrint sets it to
    ''' 0 and each PrintPage call advances it.
    ''' </summary>
    Private checkPrint As Integer

    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Resetting at the start of every job lets a second print or a preview start again from
        ' the first character instead of past the end of the text.
        checkPrint = 0
    End Sub

    Private Sub mnuPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrint.ItemClick
        ' Cancel in the print dialog prints nothing.
        If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub mnuCustomize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuCustomize.ItemClick
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub mnuPrintPreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrintPreview.ItemClick
        ' Mono's preview leaves its own print controller on the document, so a later Print would
        ' only preview again; the document gets its controller back.
        Dim controller As System.Drawing.Printing.PrintController = PrintDocument1.PrintController
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = controller
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next

        ' Print gets the current offset and the text length, and its return becomes the offset for
        ' the next page. Example: with 5000 characters, a first page returning 2100 asks for
        ' another page, and a second call starting at 2100 that returns 5000 ends the job.
        checkPrint = txtTextMessage.Print(checkPrint, txtTextMessage.TextLength, e)
        If (checkPrint < txtTextMessage.TextLength) Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Yes saves and leaves the text in place, No clears it, and Cancel changes nothing; an
    ''' unmodified document is cleared and marked unmodified.
    ''' </summary>
    Private Sub NewTextDoc()
        Dim lResponse As Integer

        On Error Resume Next

        If (txtTextMessage.Modified = True) Then
            lResponse = MessageBox.Show("Save Changes to Document?", "WordPad", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)

            If (lResponse = DialogResult.Yes) Then
                Save()
            ElseIf (lResponse = DialogResult.No) Then
                txtTextMessage.Text = ""
            End If
        Else
            txtTextMessage.Text = ""
            txtTextMessage.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Path chosen in the last successful Save As; it stays unset until then.
    ''' </summary>
    Private Fname As String

    Public Sub Save()

        ' An unset Fname is Nothing, which VB compares equal to an empty string, so a Save before
        ' any Save As goes through SaveAs.
        If (Fname <> "") Then
            ' SaveFile given only a path writes rich text format, not plain CSV.
            txtTextMessage.SaveFile(Fname)
            txtTextMessage.Modified = False
        Else
            SaveAs()
        End If
    End Sub

    Public Sub SaveAs()
        On Error Resume Next

        ' Cancelling leaves Fname and the Modified flag as they were.
        If (dlgSave.ShowDialog() = DialogResult.OK) Then
            ' Save later writes to this same full name.
            Fname = dlgSave.FileName
            txtTextMessage.SaveFile(Fname)

            txtTextMessage.Modified = False
        End If
    End Sub

    Private Sub tbSelectFont_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbSelectFont.ItemClick
        SelectFont()
    End Sub

    Private Sub SelectFont()
        On Error Resume Next

        ' The dialog opens on the selection's font; SelectionFont is Nothing when the selection
        ' spans more than one font.
        dlgFont.Font = txtTextMessage.SelectionFont

        If (dlgFont.ShowDialog = DialogResult.OK) Then
            ' Only the selected text, or text typed next at the caret, takes the new font.
            txtTextMessage.SelectionFont = dlgFont.Font
        End If
    End Sub

    Private Sub mnuSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSave.ItemClick
        Save()
    End Sub

    Private Sub mnuSaveAs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSaveAs.ItemClick
        SaveAs()
    End Sub

#Region "                    Open CSV File at Startup                   "
    ' ------------------------------------------------------------------------------------------------
#Region "Accessing Log File from other Programs"
    ''' <summary>
    ''' Lets other code name the log to show; a missing path gives a "File not found" message box
    ''' and the text shown is kept.
    ''' </summary>
    Public Sub LoadSessionLog(ByVal FileName As String)
        ' Allows other programs to specify the specific session log
        mFileName = FileName
        LoadFile()
    End Sub
#End Region

    Private Sub SelectFile()

        On Error Resume Next
        With OpenFileDialog1
            .Title = "Select CSV File"
            ' A remembered file that still exists opens the dialog on it; otherwise the dialog
            ' starts with the *.CSV pattern.
            If mFileName <> "" And Dir(mFileName) <> "" Then
                .FileName = mFileName
            Else
                .FileName = "*.CSV"
            End If
            .Filter = "Comma-Separated Files (*.CSV)|*.CSV"
            .FilterIndex = 0
            .CheckFileExists = True
            .CheckPathExists = True
            ' Cancel leaves mFileName and the shown text unchanged.
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Err.Number is nonzero if any earlier statement of the block failed under Resume
            ' Next, and then nothing is loaded.
            If Err.Number = 0 Then
                mFileName = .FileName
                LoadFile()
            End If
            ' Restores normal error handling; a cancelled dialog leaves the routine before this
            ' point.
            On Error GoTo 0
        End With
    End Sub

    Private Sub tbOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbOpen.ItemClick
        SelectFile()
    End Sub


    Private Sub tbFindReplace_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbFindReplace.ItemClick
        ' Each click opens a new FindNote window on the same text box, so several can be open
        ' together.
        Dim frmFind As New FindNote
        frmFind.oRichTextBox = txtTextMessage
        frmFind.Show()
    End Sub

    Private Sub tbCut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbCut.ItemClick
        txtTextMessage.Cut()
    End Sub

    Private Sub tbCopyText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbCopyText.ItemClick
        txtTextMessage.Copy()
    End Sub

    Private Sub tbPaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbPaste.ItemClick
        txtTextMessage.Paste()
    End Sub

    Private Sub tbDeleteText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbDeleteText.ItemClick
        DeleteSelectedText()
    End Sub

    Public Sub DeleteSelectedText()
        On Error Resume Next
        ' Replacing the selection with an empty string removes it; with nothing selected the text
        ' is unchanged.
        txtTextMessage.SelectedText = ""
    End Sub

    Private Sub tbSelectAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbSelectAll.ItemClick
        txtTextMessage.SelectAll()
    End Sub

    Private Sub tbUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbUndo.ItemClick
        ' Mono's RichTextBox can throw from its undo list; the viewer stays open.
        On Error Resume Next
        txtTextMessage.Undo()
    End Sub

    Private Sub tbRedo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbRedo.ItemClick
        On Error Resume Next
        txtTextMessage.Redo()
    End Sub

    Public Function MessageText() As String
        On Error Resume Next

        ' Returns the same text as the DocumentText getter.
        MessageText = txtTextMessage.Text
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turning itself off makes the handler act once each time the timer is enabled.
        Timer1.Enabled = False
        ' Bounds are recorded only while Parert_Form is in the normal state, and they are Me's
        ' bounds converted to twips.
        If Parert_Form.WindowState = FormWindowState.Normal Then
            mLeftPos = VB6.PixelsToTwipsX(Me.Left)
            mTopPos = VB6.PixelsToTwipsY(Me.Top)
            mWidth = VB6.PixelsToTwipsX(Me.Width)
            mHeight = VB6.PixelsToTwipsY(Me.Height)
        End If
    End Sub

    ''' <summary>
    ''' One Object array per parsed row, in file order, plus the limit marker row when MAXLINES is
    ''' reached.
    ''' </summary>
    Private mFileCol As Collection
    ''' <summary>
    ''' Widest field length per column, indexed 1 to mColumnCount; index 0 is unused.
    ''' </summary>
    Private mColumnLengths() As Integer
    ''' <summary>
    ''' Row being parsed; fields sit at index 1 upward and index 0 stays empty.
    ''' </summary>
    Private mLineAr() As Object
    ''' <summary>
    ''' Greatest field count of any row of the current file.
    ''' </summary>
    Private mColumnCount As Integer
    Private mFileName As String
    ''' <summary>
    ''' Must be the CSV type before OpenFile and nextRow, which raise errors otherwise.
    ''' </summary>
    Private mFileType As CSV_FILETYPE.EFileTypes
    ''' <summary>
    ''' Window position and size in twips, as saved to and read from settings.
    ''' </summary>
    Private mLeftPos As Integer
    Private mTopPos As Integer
    Private mWidth As Integer
    Private mHeight As Integer

    Private Sub LoadFile()
        Dim iLine As Object, i As Integer
        Dim sLine As String
        On Error Resume Next ' Check to see that the file exists before reading it
        ' An empty name skips this check, reaches OpenFile and is reported through its error 20002
        ' as "File not opened".
        If Dir(mFileName) = "" And mFileName <> "" Then
            MsgBox("Invalid file name or path", MsgBoxStyle.Critical, "File not found")
            Exit Sub
        End If
        If mFileName <> "" Then
            Me.Text = "Synoren Viewer - " & mFileName
        End If
        ' Set before OpenFile, which raises 20004 while the type is 0, and before nextRow, which
        ' raises for any other type.
        mFileType = CSV_FILETYPE.EFileTypes.CSVFileType
        OpenFile()
        ' A file that cannot be opened is reported, and the text shown stays as it was.
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "File not opened")
            Exit Sub
        End If

        ' A fresh collection drops the rows of any earlier file.
        mFileCol = New Collection
        ' Each file counts its own columns.
        mColumnCount = 0
        i = 0
        Do While nextRow()
            ' The collection keeps a reference to the mLineAr array; since CSVnextRow makes a new
            ' array for each row, every entry stays a distinct row.
            mFileCol.Add(mLineAr)
            i += 1
            ' Example: with MAXLINES 1000, after the 1000th row is added a marker row holding
            ' "Stopped at 1000" in column 1 becomes entry 1001 and reading stops. The marker gets
            ' a new array, so the last data row is untouched.
            If i >= MAXLINES Then
                ' Limit the number of lines displayed
                ReDim mLineAr(1)
                mLineAr(1) = "Stopped at " & MAXLINES
                mFileCol.Add(mLineAr)
                Exit Do
            End If
        Loop
        CloseFile()

        ' Sized 0 to mColumnCount so columns use their 1-based numbers; an empty file gives 0
        ' columns and only empty header and divider lines.
        ReDim mColumnLengths(mColumnCount)
        For i = 1 To mColumnCount
            mColumnLengths(i) = GetMaxColumnLength(i)
        Next i
        ' After clearing, each assignment to SelectedText inserts at the caret and leaves the
        ' caret after the insert, so lines are appended in order.
        txtTextMessage.Text = ""
        On Error Resume Next
        Err.Clear()
        ' From here an error is no longer skipped and goes to the caller.
        On Error GoTo 0
        sLine = ""
        'Display Column Headers
        For i = 1 To mColumnCount
            ' Each cell is padded to the column width plus 3, then "| ". Example: width 5 gives
            ' "1" plus 7 spaces for the header and "abc" plus 5 spaces for a field, both 8
            ' characters before the bar.
            sLine = sLine & CStr(i) & New String(" "c, mColumnLengths(i) - Len(CStr(i)) + 3) & "| "
        Next i
        txtTextMessage.SelectedText = sLine & vbCrLf

        sLine = ""
        'Display Column Division
        For i = 1 To mColumnCount
            ' Dashes fill the same width plus 3, so the bars line up with header and data.
            sLine = sLine & New String("-"c, mColumnLengths(i) + 3) & "| "
        Next i
        txtTextMessage.SelectedText = sLine & vbCrLf

        For Each iLine In mFileCol
            sLine = ""
            For i = 1 To mColumnCount
                ' A row with fewer fields gets no cells or bars for the missing columns.
                If i <= UBound(iLine) Then
                    sLine = sLine & iLine(i) & New String(" "c, mColumnLengths(i) - Len(iLine(i)) + 3) & "| "
                End If
            Next i
            txtTextMessage.SelectedText = sLine & vbCrLf
        Next iLine

    End Sub
    ''' <summary>
    ''' Returns the longest field of column index over all stored rows, skipping rows too short to
    ''' have it, and 0 if none has it; the marker row counts too, so column 1 is at least as wide as
    ''' its "Stopped at" text.
    ''' </summary>
    Private Function GetMaxColumnLength(ByRef index As Integer) As Integer
        Dim iLine As Object
        Dim mLength As Integer = 0
        If index <= mColumnCount Then ' Just in case
            For Each iLine In mFileCol
                If index <= UBound(iLine) Then
                    If Len(CStr(iLine(index))) > mLength Then
                        mLength = Len(iLine(index))
                    End If
                End If
            Next iLine
        End If
        Return mLength
    End Function

    ''' <summary>
    ''' VB file number from FreeFile, shared by OpenFile, EndOfFIle, CSVnextRow and CloseFile.
    ''' </summary>
    Private mFilePtr As Short
    Public Sub OpenFile()
        ' An empty name or a missing file raises 20002; the Exit Sub is reached only when the
        ' caller resumes after errors, as LoadFile does.
        If mFileName = "" Or Dir(mFileName) = "" Then
            Err.Raise(20002, "FileLoader.OpenFile()", _
                    "You must set the FileName property before trying to open.")
            Exit Sub
        End If

        If mFileType = 0 Then
            Err.Raise(20004, "FileLoader.OpenFile()", _
                    "You must set the FileType property before trying to open.")
            Exit Sub
        End If

        mFilePtr = FreeFile()
        ' Input mode reads the file sequentially, one line per LineInput.
        FileOpen(mFilePtr, mFileName, OpenMode.Input)

    End Sub

    Public Function EndOfFIle() As Boolean
        EndOfFIle = EOF(mFilePtr)
    End Function

    Public Sub CloseFile()
        FileClose(mFilePtr)
    End Sub

    Public Function nextRow() As Boolean
        ' Only the CSV type has a reader; any other raises 21001 and returns False.
        If mFileType = CSV_FILETYPE.EFileTypes.CSVFileType Then
            nextRow = CSVnextRow()
        Else
            nextRow = False
            Err.Raise(21001, "FileLoader.nextRow()", "This FileType is not currently supported")
        End If
    End Function
    ''' <summary>
    ''' Parses one physical line into mLineAr, taking characters one at a time with ELeft, which
    ''' also cuts each one off sBuffer; bQuoteOn tracks whether a quoted run is open. A quoted field
    ''' is never joined across lines, as each call reads one line.
    ''' </summary>
    Private Function CSVnextRow() As Boolean
        Dim sBuffer As String, lPointer As Short, sChar As String, sPrevChar As String, bQuoteOn As Boolean
        Dim sField As String
        ' Returning False at end of file ends LoadFile's loop.
        If EndOfFIle() Then
            CSVnextRow = False
            Exit Function
        End If
        lPointer = 0
        ' Each row gets its own array, so a blank line is an empty row, not the last row again.
        ReDim mLineAr(0)
        sBuffer = LineInput(mFilePtr)
        ' sChar becomes "" once sBuffer is used up, which ends the loop.
        sChar = ELeft(sBuffer, 1)
        Do Until sChar = ""
            Select Case sChar
                ' A comma outside quotes ends the field; inside quotes it is kept as text.
                Case ","
                    If bQuoteOn Then
                        sField = sField & sChar
                    Else
                        lPointer += 1
                        ReDim Preserve mLineAr(lPointer)
                        mLineAr(lPointer) = sField
                        sField = ""
                    End If
                Case """"
                    ' Here sBuffer starts just after the quote. Example: for "a,b",c the closing
                    ' quote is followed by a comma, so a,b is stored as field 1, the ELeft below
                    ' consumes that comma, and c later becomes field 2.
                    If bQuoteOn And Not Strings.Left(sBuffer, 1) = """" Then
                        ' There is a Quote in the middle of a Quoted Passage
                        ' it is NOT proceeded with an "extra" Quote
                        lPointer += 1
                        ReDim Preserve mLineAr(lPointer)
                        mLineAr(lPointer) = sField
                        sField = ""
                        bQuoteOn = False
                        sPrevChar = sChar
                        sChar = ELeft(sBuffer, 1)
                    ElseIf bQuoteOn = False Then
                        ' An opening quote is dropped and starts the quoted run.
                        bQuoteOn = True
                    Else
                        ' A doubled quote inside a quoted run keeps one quote character and
                        ' consumes the second. Example: "x""y" gives the field x"y.
                        sField = sField & sChar
                        sPrevChar = sChar
                        sChar = ELeft(sBuffer, 1)
                    End If
                Case Else
                    sField = sField & sChar
            End Select
            sPrevChar = sChar
            sChar = ELeft(sBuffer, 1)

        Loop
        ' The last field is stored only when non-empty, so a,b, gives 2 fields and an empty line
        ' gives a row with no fields.
        If sField <> "" Then
            lPointer += 1
            ReDim Preserve mLineAr(lPointer)
            mLineAr(lPointer) = sField
            sField = ""
        End If

        ' mColumnCount is only raised here, so it holds the widest row of the file being loaded.
        If lPointer > mColumnCount Then
            mColumnCount = lPointer
        End If

        CSVnextRow = True
    End Function

    ''' <summary>
    ''' Returns the first lLength characters and removes them from sIn, which is ByRef; an empty
    ''' sIn, a zero length or a length beyond sIn returns "" and leaves sIn as is.
    ''' </summary>
    Public Function ELeft(ByRef sIn As String, ByRef lLength As Integer) As String
        ' Provides LEFT functionality without the VB interference
        On Error GoTo errOut
        ELeft = ""
        If Len(sIn) = 0 Or lLength = 0 Then Exit Function
        If lLength > Len(sIn) Then Exit Function
        ELeft = Strings.Left(sIn, lLength)
        sIn = Strings.Right(sIn, Len(sIn) - lLength)
errOut:
    End Function

#End Region


    ''' <summary>
    ''' Start value only; Load replaces it with the stored MaximumLinesToRead setting, 1000 when
    ''' none is stored.
    ''' </summary>
    Private MAXLINES As Integer = 100000


    Private Sub CSVLogViewer_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        On Error Resume Next
        ' Written to VB's per-user settings under the application title; Load reads the same keys
        ' back.
        SaveSetting(My.Application.Info.Title, "Settings", "Filename", mFileName)
        SaveSetting(My.Application.Info.Title, "Settings", "LeftPos", CStr(mLeftPos))
        SaveSetting(My.Application.Info.Title, "Settings", "TopPos", CStr(mTopPos))
        SaveSetting(My.Application.Info.Title, "Settings", "Width", CStr(mWidth))
        SaveSetting(My.Application.Info.Title, "Settings", "Height", CStr(mHeight))
        ' The window state is stored as its number and turned back with CShort on Load.
        SaveSetting(My.Application.Info.Title, "Settings", "WindowState", CStr(Parert_Form.WindowState))
    End Sub

    Private Sub CSVLogViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' A stored file name is only remembered for the open dialog; a file is loaded here only
        ' when the command line names one.
        mFileName = GetSetting(My.Application.Info.Title, "Settings", "Filename", "")
        Dim sTemp As Object
        ' Command returns the arguments after the program name as one string.
        sTemp = Microsoft.VisualBasic.Command()
        ' Read first, so a file named on the command line keeps the stored limit too.
        MAXLINES = GetSetting(My.Application.Info.Title, "Settings", "MaximumLinesToRead", CStr(1000))
        If sTemp <> "" Then
            ' One leading and one trailing quote are stripped, so a quoted "my log.csv" becomes my
            ' log.csv.
            If Strings.Left(CStr(sTemp), 1) = """" Then sTemp = Strings.Right(CStr(sTemp), Len(sTemp) - 1)
            If Strings.Right(CStr(sTemp), 1) = """" Then sTemp = Strings.Left(CStr(sTemp), Len(sTemp) - 1)
            mFileName = CStr(sTemp)
            LoadFile()
        End If


        ' Each default is the current bound in twips, so with nothing stored the form stays where
        ' it is; stored twips are turned back into pixels.
        mLeftPos = GetSetting(My.Application.Info.Title, "Settings", "LeftPos", CStr(VB6.PixelsToTwipsX(Me.Left)))
        Me.Left = VB6.TwipsToPixelsX(mLeftPos)
        mTopPos = GetSetting(My.Application.Info.Title, "Settings", "TopPos", CStr(VB6.PixelsToTwipsY(Me.Top)))
        Me.Top = VB6.TwipsToPixelsY(mTopPos)
        mWidth = GetSetting(My.Application.Info.Title, "Settings", "Width", CStr(VB6.PixelsToTwipsX(Me.Width)))
        Me.Width = VB6.TwipsToPixelsX(mWidth)
        mHeight = GetSetting(My.Application.Info.Title, "Settings", "Height", CStr(VB6.PixelsToTwipsY(Me.Height)))
        Me.Height = VB6.TwipsToPixelsY(mHeight)
        Parert_Form.WindowState = CShort(GetSetting(My.Application.Info.Title, "Settings", "WindowState", CStr(Parert_Form.WindowState)))
        ' Defaults are not bold, not italic, Courier New at 9 points; a fixed-width font keeps the
        ' padded columns aligned.
        txtTextMessage.Font = VB6.FontChangeBold(txtTextMessage.Font, GetSetting(My.Application.Info.Title, "Settings", "FontBold", CStr(False)))
        txtTextMessage.Font = VB6.FontChangeItalic(txtTextMessage.Font, GetSetting(My.Application.Info.Title, "Settings", "FontItalic", CStr(False)))
        txtTextMessage.Font = VB6.FontChangeName(txtTextMessage.Font, GetSetting(My.Application.Info.Title, "Settings", "FontName", "Courier New"))
        txtTextMessage.Font = VB6.FontChangeSize(txtTextMessage.Font, CDec(GetSetting(My.Application.Info.Title, "Settings", "FontSize", CStr(9))))
    End Sub

    Private Sub txtTextMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTextMessage.TextChanged

    End Sub

    Private Sub CSVLogViewer_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next

        If Parert_Form.WindowState <> FormWindowState.Minimized Then


            ' The form is held to at least 4000 twips each way, about 267 pixels at 15 twips per
            ' pixel (96 DPI).
            If (VB6.PixelsToTwipsX(Me.Width) < 4000) Then
                Me.Width = VB6.TwipsToPixelsX(4000)
            End If

            If (VB6.PixelsToTwipsY(Me.Height) < 4000) Then
                Me.Height = VB6.TwipsToPixelsY(4000)
            End If

            ' The text box sits 15 twips in from left and top and is 30 twips narrower than the
            ' client area; the height of 0 is ignored because BoundsSpecified leaves Height out.
            txtTextMessage.SetBounds(VB6.TwipsToPixelsX(15), VB6.TwipsToPixelsY(15), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - 30), 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            ' Height is then set from the new Top so the bottom margin is also 15 twips.
            txtTextMessage.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.ClientRectangle.Height) - (15 + VB6.PixelsToTwipsY(txtTextMessage.Top)))

            ' Bounds are kept only outside the maximized state, so the saved values are those of a
            ' normal window.
            If Parert_Form.WindowState <> FormWindowState.Maximized Then
                mLeftPos = VB6.PixelsToTwipsX(Me.Left)
                mTopPos = VB6.PixelsToTwipsY(Me.Top)
                mWidth = VB6.PixelsToTwipsX(Me.Width)
                mHeight = VB6.PixelsToTwipsY(Me.Height)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public, so the host can set it; as declared it starts as a new, separate Form whose state is
    ''' read, saved, restored and closed here.
    ''' </summary>
    Public Parert_Form As New System.Windows.Forms.Form
    Private Sub mnuFileOpenFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFileOpenFile.ItemClick
        SelectFile()
    End Sub

    Private Sub mnuFileExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFileExit.ItemClick
        On Error Resume Next
        ' Exit closes Parert_Form rather than Me.
        Parert_Form.Close()
    End Sub


End Class
