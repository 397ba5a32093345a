' A stand-in for Microsoft.VisualBasic.Compatibility: the VB6 helpers that Verify_Net_Test calls,
' twips and pixels at the screen's real DPI (1440 twips to an inch) and font changes.
Namespace VB6

    Public Module Support

        Private ReadOnly ScreenDpi As SizeF = ReadScreenDpi()

        Private Function ReadScreenDpi() As SizeF
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return New SizeF(g.DpiX, g.DpiY)
            End Using
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * 1440 / ScreenDpi.Width
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * 1440 / ScreenDpi.Height
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X * ScreenDpi.Width / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y * ScreenDpi.Height / 1440
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeItalic(ByVal CurrentFont As Font, ByVal Italic As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Italic, Italic)
        End Function

        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit)
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Decimal) As Font
            Return New Font(CurrentFont.FontFamily, CSng(Size), CurrentFont.Style, CurrentFont.Unit)
        End Function

        Private Function FontChangeStyle(ByVal CurrentFont As Font, ByVal Style As FontStyle, ByVal Value As Boolean) As Font
            If Value Then
                Return New Font(CurrentFont, CurrentFont.Style Or Style)
            End If
            Return New Font(CurrentFont, CurrentFont.Style And Not Style)
        End Function

    End Module

End Namespace
