' A tips dialog that shows five local HTML pages in WebBrowser1, cycles through them with Next and
' Previous, and stores the "show tips" choice in the registry through SaveSetting. Closing is
' intercepted: the first close request is cancelled and a timer fades the form out. When the fade
' finishes, blnClose is set and the form closes for real.
Imports System.Collections

Public Class frmTips

    Dim TipFiles As New ArrayList
    ''' <summary>
    ''' Starts at 0 because Load first shows Tip1.html.
    ''' </summary>
    Dim CurrentTipIndex As Short = 0
    Private WithEvents Timer As New System.Timers.Timer
    Dim blnClose As Boolean = False

    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        Me.Opacity = Me.Opacity - 0.1
        ' Starting from full opacity, the fade takes about ten ticks of 60 ms.
        If Me.Opacity < 0.05 Then
            ' Set before Close so that FormClosing lets this close through instead of starting the
            ' fade again.
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub frmTips_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not blnClose Then
            e.Cancel = True
            Timer.Interval = 60
            ' Raises Elapsed on the form's UI thread, which is needed to change Opacity and call
            ' Close.
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If
    End Sub

    Private Sub frmTips_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        WebBrowser1.Navigate(Application.StartupPath & "\Tip1.html")
        ' Falls back to True when no setting has been stored yet.
        Dim tmpBln As Boolean = CType(GetSetting("PowerEmailVerifier", "Settings", "ShowTips", CStr(True)), Boolean)
        Me.chkShowTips.Checked = tmpBln

        TipFiles.Add(Application.StartupPath & "\Tip1.html")
        TipFiles.Add(Application.StartupPath & "\Tip2.html")
        TipFiles.Add(Application.StartupPath & "\Tip3.html")
        TipFiles.Add(Application.StartupPath & "\Tip4.html")
        TipFiles.Add(Application.StartupPath & "\Tip5.html")

    End Sub

    Private Sub chkShowTips_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowTips.CheckedChanged
        Try
            ' In a single-line If, the statement after the colon belongs to the Else branch, so
            ' the message appears only when tips are turned off.
            If chkShowTips.Checked = True Then SaveSetting("PowerEmailVerifier", "Settings", "ShowTips", CStr(True)) Else SaveSetting("PowerEmailVerifier", "Settings", "ShowTips", CStr(False)) : MsgBox("You can open this screen by selecting Tips on the Help menu at a later time", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


    End Sub

    Private Sub NextTip()
        On Error Resume Next
        ' Going forward from the last index, 4, wraps round to 0.
        If CurrentTipIndex < TipFiles.Count - 1 Then
            CurrentTipIndex = CurrentTipIndex + 1
        Else
            CurrentTipIndex = 0
        End If

        Dim tmpTipFileName As String = CStr(TipFiles(CurrentTipIndex))

        WebBrowser1.Navigate(tmpTipFileName)

    End Sub

    Private Sub PreviousTip()
        On Error Resume Next
        If CurrentTipIndex > 0 Then
            CurrentTipIndex = CurrentTipIndex - 1
        Else
            ' 4 is the index of the fifth and last entry added in Load.
            CurrentTipIndex = 4
        End If

        Dim tmpTipFileName As String = CStr(TipFiles(CurrentTipIndex))
        WebBrowser1.Navigate(tmpTipFileName)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        NextTip()
    End Sub

    Private Sub cmdPreviousTip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreviousTip.Click
        PreviousTip()

    End Sub
End Class
