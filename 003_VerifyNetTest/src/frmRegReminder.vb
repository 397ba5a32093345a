' Shows a registration reminder page in an embedded browser and fades the form out instead of
' closing it at once. Any close request is first cancelled and starts a timer, which sets a flag
' when the fade finishes so the final Close goes through.
Option Compare Text
Public Class frmRegReminder

    Public Sub New()
        InitializeComponent()
    End Sub

    Private WithEvents Timer As New Timers.Timer
    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        ' At a 50 ms interval, opacity drops from 1.0 below 0.05 after about ten ticks, roughly
        ' half a second.
        Me.Opacity = Me.Opacity - 0.1

        If Me.Opacity < 0.05 Then
            ' Set before Close so the Closing handler lets this close proceed instead of starting
            ' the fade again.
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub
    Private blnClose As Boolean = False
    Private Sub frmRegReminder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        WebBrowser1.Navigate(System.Windows.Forms.Application.StartupPath & "\RegReminderInfo.html")
    End Sub

    Private Sub frmRegReminder_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        On Error Resume Next
        If blnClose = False Then

            e.Cancel = True
            Timer.Interval = 50
            ' Raises Elapsed on the form's UI thread, so Opacity and Close are changed on that
            ' thread.
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
            Exit Sub
        End If

    End Sub

    Private Sub cmdTryIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTryIt.Click

        Me.Close()
    End Sub

    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        On Error Resume Next
        Dim obj As New Register
        obj.ShowDialog()
    End Sub

    Private Sub cmdVisitWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisitWebSite.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("http://vendor.example/VisitWebsite.aspx")
    End Sub

    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuit.Click
        ' End stops the whole application at once, skipping the fade.
        On Error Resume Next
        End
    End Sub
End Class
