''' <summary>
''' Each timer tick copies the public Count into the progress bar, then processes pending window
''' messages.
''' </summary>
Public Class frmProgress
    Dim miCount As Short
    Public Count As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ProgressBar1.Value = Me.Count
        Application.DoEvents()

    End Sub
End Class
