''' <summary>
''' Hosts a CSV log viewer control, handing it this window as its parent on load and passing session
''' log file names on to it.
''' </summary>
Public Class frmCSV_Viewer

    Private Sub frmCSV_Viewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        CsvLogViewer1.Parert_Form = Me
    End Sub

    Public Sub LoadSessionLog(ByVal filename As String)
        CsvLogViewer1.LoadSessionLog(filename)
    End Sub
End Class
