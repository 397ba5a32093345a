Imports System.Drawing.Printing

''' <summary>
''' Prints a text on the default printer in Font, over as many pages as it needs. Lines longer
''' than the page are wrapped.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    Public Font As Font = New Font("Tahoma", 9)
    Private sText As String
    ' Character index where the next page starts.
    Private iNext As Integer

    Public Sub New(ByVal sText As String)
        Me.sText = sText
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        iNext = 0
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        iNext = DrawPage(sText, iNext, sText.Length, Font, e)
        e.HasMorePages = iNext < sText.Length
    End Sub

    ''' <summary>
    ''' Draws the whole lines of sText(iFrom ... iTo - 1) that fit within the page margins and
    ''' returns the index after the last character drawn. At least one character is drawn, so
    ''' printing always ends.
    ''' </summary>
    Friend Shared Function DrawPage(ByVal sText As String, ByVal iFrom As Integer, ByVal iTo As Integer, ByVal oFont As Font, ByVal e As PrintPageEventArgs) As Integer
        Dim iFitted, iLines As Integer
        Dim sPage As String = sText.Substring(iFrom, Math.Min(iTo, sText.Length) - iFrom)
        Dim oFormat As New StringFormat(StringFormatFlags.LineLimit)
        ' Measured and drawn in points: Mono's printer graphics draw text in points whatever the
        ' page unit. MarginBounds is in hundredths of an inch.
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim rArea As New RectangleF(e.MarginBounds.X * 0.72F, e.MarginBounds.Y * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
        e.Graphics.MeasureString(sPage, oFont, rArea.Size, oFormat, iFitted, iLines)
        If iFitted < 1 Then iFitted = 1
        e.Graphics.DrawString(sPage.Substring(0, iFitted), oFont, Brushes.Black, rArea, oFormat)
        Return iFrom + iFitted
    End Function
End Class
