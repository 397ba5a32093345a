Option Compare Text

Imports System.Windows.Forms

Module CSV_FILETYPE
    ''' <summary>
    ''' Each constant holds a fixed key string; P_SETTINGS and P_FILENAME are followed by the window
    ''' position, window size and font keys.
    ''' </summary>
    Public Const P_SETTINGS As String = "Settings"
    Public Const P_FILENAME As String = "Filename"

    Public Const P_LEFT As String = "LeftPos"
    Public Const P_TOP As String = "TopPos"
    Public Const P_WIDTH As String = "Width"
    Public Const P_HEIGHT As String = "Height"

    Public Const P_FONTBOLD As String = "FontBold"

    Public Const P_FONTITALIC As String = "FontItalic"


    Public Const P_FONTNAME As String = "FontName"

    Public Const P_FONTSIZE As String = "FontSize"

    ''' <summary>
    ''' The key text differs from the constant name: P_MAXLINES holds MaximumLinesToRead.
    ''' </summary>
    Public Const P_MAXLINES As String = "MaximumLinesToRead"

    ''' <summary>
    ''' The values start at 1, so an unset EFileTypes value of 0 matches neither member.
    ''' </summary>
    Public Enum EFileTypes
        CSVFileType = 1
        TABFileType = 2
    End Enum

End Module
