Namespace RichTextBoxPrintCtrl

    ''' <summary>
    ''' A RichTextBox that prints its text page by page in its Font.
    ''' </summary>
    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        ''' <summary>
        ''' Draws the text from charFrom up to charTo on the page within its margins and returns
        ''' where the next page starts.
        ''' </summary>
        Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
            Return TextPrint.DrawPage(Me.Text, charFrom, charTo, Me.Font, e)
        End Function
    End Class
End Namespace
