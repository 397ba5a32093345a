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
    ''' returns the index after the last character drawn. At least one character is drawn while
    ''' any is left, so printing always ends.
    ''' </summary>
    Friend Shared Function DrawPage(ByVal sText As String, ByVal iFrom As Integer, ByVal iTo As Integer, ByVal oFont As Font, ByVal e As PrintPageEventArgs) As Integer
        Dim iFitted, iLines As Integer
        Dim sPage As String = sText.Substring(iFrom, Math.Min(iTo, sText.Length) - iFrom)
        Dim oFormat As New StringFormat(StringFormatFlags.LineLimit)
        ' On a printer (more dots per inch than a preview's screen image) measured and drawn in
        ' points: Mono's printer graphics draw text in points whatever the page unit. Else in
        ' hundredths of an inch, as MarginBounds is.
        Dim fUnit As Single = 1
        If e.Graphics.DpiX > 96 Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            fUnit = 0.72F
        End If
        Dim rArea As New RectangleF(e.MarginBounds.X * fUnit, e.MarginBounds.Y * fUnit, e.MarginBounds.Width * fUnit, e.MarginBounds.Height * fUnit)
        e.Graphics.MeasureString(sPage, oFont, rArea.Size, oFormat, iFitted, iLines)
        If iFitted < 1 Then iFitted = Math.Min(1, sPage.Length)
        e.Graphics.DrawString(sPage.Substring(0, iFitted), oFont, Brushes.Black, rArea, oFormat)
        Return iFrom + iFitted
    End Function
End Class
