''' <summary>
''' The find and replace window over oRichTextBox: Find Next selects the next match after the
''' selection, wrapping to the start; Replace replaces the selected match and finds the next;
''' Replace All replaces every match.
''' </summary>
Public Class FindNote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drives find and replace in the RichTextBox held by oRichTextBox, which every handler reads,
    ''' so it must be set before any button is used. Each search reads oRichTextBox.Text afresh and
    ''' compares through Comparison, so the Match case box takes effect on the next click. Replace
    ''' and Find Next continue from the end of the current selection. Replace All always starts from
    ''' the top, and lblStatus reports the result of the last action.
    ''' </summary>
    Public oRichTextBox As RichTextBox

    Friend WithEvents txtFind As New TextBox
    Friend WithEvents txtReplace As New TextBox
    Friend WithEvents chkMatchCase As New CheckBox
    Friend WithEvents cmdFindNext As New Button
    Friend WithEvents cmdReplace As New Button
    Friend WithEvents cmdReplaceAll As New Button
    Friend WithEvents cmdClose As New Button
    Friend lblStatus As New Label

    ''' <summary>
    ''' Builds every control in code at fixed pixel positions, with the command buttons in a column
    ''' on the right.
    ''' </summary>
    Public Sub New()
        Dim lblFind As New Label
        Dim lblReplace As New Label
        lblFind.Text = "Find what:"
        lblFind.SetBounds(8, 12, 75, 16)
        txtFind.SetBounds(85, 9, 200, 20)
        lblReplace.Text = "Replace with:"
        lblReplace.SetBounds(8, 40, 75, 16)
        txtReplace.SetBounds(85, 37, 200, 20)
        chkMatchCase.Text = "Match case"
        chkMatchCase.SetBounds(8, 66, 120, 20)
        lblStatus.SetBounds(8, 92, 277, 16)
        cmdFindNext.Text = "Find Next"
        cmdFindNext.SetBounds(295, 8, 90, 23)
        cmdReplace.Text = "Replace"
        cmdReplace.SetBounds(295, 36, 90, 23)
        cmdReplaceAll.Text = "Replace All"
        cmdReplaceAll.SetBounds(295, 64, 90, 23)
        cmdClose.Text = "Close"
        cmdClose.SetBounds(295, 92, 90, 23)
        Me.Controls.AddRange(New Control() {lblFind, txtFind, lblReplace, txtReplace, chkMatchCase, lblStatus, cmdFindNext, cmdReplace, cmdReplaceAll, cmdClose})
        ' Enter in either text box clicks Find Next, and Esc clicks Close.
        Me.AcceptButton = cmdFindNext
        Me.CancelButton = cmdClose
        Me.ClientSize = New Size(395, 122)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        ' TopMost keeps the window above the editor while the user clicks into the text.
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Find and Replace"
    End Sub

    ''' <summary>
    ''' Both choices compare by character code, with no culture rules; only case folding differs.
    ''' </summary>
    Private ReadOnly Property Comparison() As StringComparison
        Get
            If chkMatchCase.Checked Then Return StringComparison.Ordinal
            Return StringComparison.OrdinalIgnoreCase
        End Get
    End Property

    ''' <summary>
    ''' Selects the next match from iStart on, else the first from the top. False when there is
    ''' none.
    ''' </summary>
    Private Function FindNext(ByVal iStart As Integer) As Boolean
        ' Cleared first so that an earlier "Cannot find" message does not stay after a later
        ' search.
        lblStatus.Text = ""
        ' An empty find text would match at every position, so it returns before the selection is
        ' touched.
        If txtFind.Text = "" Then Return False
        Dim sText As String = oRichTextBox.Text
        ' The start is clamped to the text length so that a selection ending at the last character
        ' cannot throw. For example, in "abcabc" with "abc" selected at 3 to 6, the search starts
        ' at 6, finds nothing and wraps to 0.
        Dim i As Integer = sText.IndexOf(txtFind.Text, Math.Min(iStart, sText.Length), Comparison)
        ' The wrap search runs from the top, so when the only match is the current selection it is
        ' selected again.
        If i < 0 Then i = sText.IndexOf(txtFind.Text, Comparison)
        If i < 0 Then
            lblStatus.Text = "Cannot find """ & txtFind.Text & """"
            Return False
        End If
        oRichTextBox.Select(i, txtFind.Text.Length)
        oRichTextBox.ScrollToCaret()
        Return True
    End Function

    ''' <summary>
    ''' Replace acts only when the selection equals the find text, so an arbitrary selection is
    ''' never overwritten. The first click on Replace just finds a match.
    ''' </summary>
    Private Function SelectionMatches() As Boolean
        Return txtFind.Text <> "" AndAlso String.Equals(oRichTextBox.SelectedText, txtFind.Text, Comparison)
    End Function

    Private Sub cmdFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFindNext.Click
        ' Starting at the selection's end skips the current match. With no selection, the search
        ' starts at the caret.
        FindNext(oRichTextBox.SelectionStart + oRichTextBox.SelectionLength)
    End Sub

    Private Sub cmdReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReplace.Click
        ' Assigning SelectedText leaves the caret after the inserted text, so the search that
        ' follows starts past the replacement.
        If SelectionMatches() Then oRichTextBox.SelectedText = txtReplace.Text
        FindNext(oRichTextBox.SelectionStart + oRichTextBox.SelectionLength)
    End Sub

    Private Sub cmdReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReplaceAll.Click
        Dim iCount As Integer = 0
        ' An empty find text gives -1, so the loop never runs and "0 replaced" is shown.
        Dim i As Integer = If(txtFind.Text = "", -1, oRichTextBox.Text.IndexOf(txtFind.Text, Comparison))
        Do While i >= 0
            oRichTextBox.Select(i, txtFind.Text.Length)
            oRichTextBox.SelectedText = txtReplace.Text
            iCount += 1
            ' Searching from the end of the inserted text keeps a replacement that contains the
            ' find text from being matched again. For example, replacing "a" with "aa" in "aXa"
            ' gives "aaXa", then the search from 2 finds 3, giving "aaXaa"; the search from 5
            ' finds nothing, so the count is 2.
            i = oRichTextBox.Text.IndexOf(txtFind.Text, i + txtReplace.Text.Length, Comparison)
        Loop
        lblStatus.Text = iCount & " replaced"
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
