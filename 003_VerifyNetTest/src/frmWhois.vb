' Looks up WHOIS data for the domain typed in txtQuery through WhoisResolver.Whois and shows the
' reply in RichTextBox1, which can then be printed with TextPrint or saved as plain text. Closing
' is delayed by a fade: the first close request is cancelled and starts a timer that lowers
' Opacity step by step. The timer then sets blnClose and closes the form for real.
Option Compare Text
Imports Verify_Net_Test.Org.Mentalis.Utilities
Public Class frmWhois

    Private WithEvents Timer As New Timers.Timer
    ''' <summary>
    ''' Stays False until the fade finishes, so FormClosing cancels every earlier close request.
    ''' </summary>
    Private blnClose As Boolean = False

    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed

        'do the actual fade
        On Error Resume Next
        ' From full opacity, about ten 60 ms ticks bring it below 0.05, so the fade takes roughly
        ' 600 ms.
        Me.Opacity = Me.Opacity - 0.1

        If Me.Opacity < 0.05 Then
            ' Set before Close so FormClosing lets this close through instead of starting the fade
            ' again.
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If

    End Sub

    Private Sub PerformWhois()

        Try

            If txtQuery.Text = "" Then
                MsgBox("Please enter a domain name in the box provided.", MsgBoxStyle.Critical, "Invalid Domain Name")
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor

            ' The Enter key and the Whois button both lead here.
            RichTextBox1.Text = WhoisResolver.Whois(txtQuery.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Connection Error!")
        End Try

        ' Runs after both a successful and a failed lookup, because the Catch does not leave the
        ' method.
        Cursor = Cursors.Default
    End Sub

    Private Sub Print()
        'see if there is anything to print
        If RichTextBox1.Text.Length = 0 Then
            MsgBox("No information to print!", MsgBoxStyle.Information)
            Exit Sub
        End If
        'print...
        On Error Resume Next
        Dim pr As TextPrint
        pr = New TextPrint(RichTextBox1.Text)
        pr.Font = New Font("Tahoma", 9)
        pr.Print()
        ' With Resume Next, a failing step does not stop the later ones, and the error is reported
        ' once at the end.
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub frmWhois_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next

        If Not blnClose Then
            e.Cancel = True
            Timer.Interval = 60
            ' Raises Elapsed on the form's UI thread, so the handler can change Opacity and call
            ' Close.
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Print()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveWhoisQuery()
    End Sub

    Private Sub SaveWhoisQuery()
        'see if we can save the whois query to a file as plain text
        Try

            If RichTextBox1.Text.Length = 0 Then
                MsgBox("There are no results to save", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            SaveFileDialog1.Title = "Save WHOIS Results"
            SaveFileDialog1.Filter = "Whois Results|*.txt"
            SaveFileDialog1.FileName = "Whois Results"
            ' Cancelling the dialog leaves without writing anything.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            Dim strFilename As String = SaveFileDialog1.FileName
            RichTextBox1.SaveFile(strFilename, RichTextBoxStreamType.PlainText)
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub cmdWhois_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWhois.Click
        PerformWhois()
    End Sub

    Private Sub frmWhois_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        cmdWhois.Select()
    End Sub

    Private Sub txtQuery_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuery.KeyDown
        If e.KeyCode = Keys.Enter Then
            PerformWhois()
        End If
    End Sub
End Class
