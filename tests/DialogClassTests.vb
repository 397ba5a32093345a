Imports System.Drawing
Imports System.Drawing.Printing
Imports Verify_Net_Test

''' <summary>The classes that the dialogs of Verify_Net_Test print, find and register with.</summary>
Public Class DialogClassTests

    <Fact>
    Public Sub TextPrintPrintsALongTextOverSeveralPdfPages()
        ' Digits only: the PDF's text would give "ff" or "fi" as one ligature.
        Dim token As String = "p" & (Now.Ticks Mod 10000000000L).ToString("D10")
        Dim lines As New List(Of String)
        lines.Add(token)
        For i As Integer = 1 To 300
            lines.Add("Line " & i & " of the server log")
        Next
        Dim doc As New TextPrint(String.Join(vbNewLine, lines.ToArray()))
        doc.Font = New Font("Tahoma", 9)
        Dim printed As Integer = 0
        AddHandler doc.PrintPage, Sub(s, e) printed += 1

        Dim pdfText As String = DialogJobTests.Printed(token, AddressOf doc.Print)
        Assert.True(printed > 1, "pages: " & printed)
        Assert.Equal(printed, pdfText.Split(ChrW(12)).Length - 1)
        Assert.Contains("Line 1 of", pdfText)
        Assert.Contains("Line 300 of", pdfText)
    End Sub

    <Fact>
    Public Sub RichTextBoxPrintCtrlPrintsPageAfterPageToTheEnd()
        Dim box As New RichTextBoxPrintCtrl.RichTextBoxPrintCtrl
        box.Font = New Font("Courier New", 9)
        For i As Integer = 1 To 200
            box.AppendText("Row " & i & vbNewLine)
        Next
        Dim starts As New List(Of Integer)
        Dim doc As New PrintDocument
        doc.PrintController = New PreviewPrintController
        Dim nextChar As Integer = 0
        AddHandler doc.PrintPage, Sub(s, e)
                                      starts.Add(nextChar)
                                      nextChar = box.Print(nextChar, box.TextLength, e)
                                      e.HasMorePages = nextChar < box.TextLength
                                  End Sub
        doc.Print()

        Assert.True(starts.Count > 1, "pages: " & starts.Count)
        For i As Integer = 1 To starts.Count - 1
            Assert.True(starts(i) > starts(i - 1))
            ' A page ends after a whole line.
            Assert.Equal(CChar(vbLf), box.Text(starts(i) - 1))
        Next
        Assert.Equal(box.TextLength, nextChar)
    End Sub

    <Fact>
    Public Sub FindNoteFindsAndReplacesInItsTextBox()
        Dim box As New RichTextBox
        box.Text = "alpha beta Alpha gamma alpha"
        Dim find As New FindNote
        find.oRichTextBox = box
        find.Show()
        Try
            find.txtFind.Text = "alpha"
            find.cmdFindNext.PerformClick()
            Assert.Equal(0, box.SelectionStart)
            find.cmdFindNext.PerformClick()
            Assert.Equal(11, box.SelectionStart)
            ' With the case matched the next find skips nothing but "Alpha"; past the end it
            ' starts again from the top.
            find.chkMatchCase.Checked = True
            find.cmdFindNext.PerformClick()
            Assert.Equal(23, box.SelectionStart)
            find.cmdFindNext.PerformClick()
            Assert.Equal(0, box.SelectionStart)

            find.txtReplace.Text = "delta"
            find.cmdReplace.PerformClick()
            Assert.Equal("delta beta Alpha gamma alpha", box.Text)
            Assert.Equal(23, box.SelectionStart)

            find.chkMatchCase.Checked = False
            find.cmdReplaceAll.PerformClick()
            Assert.Equal("delta beta delta gamma delta", box.Text)

            find.cmdFindNext.PerformClick()
            Assert.Equal("Cannot find ""alpha""", find.lblStatus.Text)
        Finally
            find.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterStoresNameAndKeyWhichStayUnregistered()
        Dim keys() As String = {"CustName", "RegKey"}
        Dim saved(1) As String
        Dim present As String(,) = GetAllSettings("PowerEmailVerifier", "Settings")
        For i As Integer = 0 To 1
            For j As Integer = 0 To If(present Is Nothing, -1, present.GetUpperBound(0))
                If present(j, 0) = keys(i) Then saved(i) = present(j, 1)
            Next
        Next
        Dim reg As New Register
        reg.Show()
        Try
            reg.txtCustName.Text = "Verify Lan Ltd"
            reg.txtRegKey.Text = "NOT-A-KEY"
            reg.cmdOK.PerformClick()
            Assert.Equal("Verify Lan Ltd", GetSetting("PowerEmailVerifier", "Settings", "CustName", ""))
            Assert.Equal("NOT-A-KEY", GetSetting("PowerEmailVerifier", "Settings", "RegKey", ""))
            Assert.False(gbRegStatus)
        Finally
            reg.Dispose()
            For i As Integer = 0 To 1
                If saved(i) Is Nothing Then
                    DeleteSetting("PowerEmailVerifier", "Settings", keys(i))
                Else
                    SaveSetting("PowerEmailVerifier", "Settings", keys(i), saved(i))
                End If
            Next
            CheckRegistration()
        End Try
    End Sub

End Class
