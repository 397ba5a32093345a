''' <summary>
''' The registration window: OK stores the customer name and key in the CustName and RegKey
''' settings, then CheckRegistration reads them again.
''' </summary>
Public Class Register
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects a customer name and registration key. OK trims both, writes them under the
    ''' PowerEmailVerifier Settings section, and only then calls CheckRegistration, so the check
    ''' reads the values just entered. Cancel saves nothing.
    ''' </summary>
    Friend WithEvents txtCustName As New TextBox
    Friend WithEvents txtRegKey As New TextBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        Dim lblCustName As New Label
        Dim lblRegKey As New Label
        lblCustName.Text = "Customer name:"
        lblCustName.SetBounds(8, 12, 100, 16)
        txtCustName.SetBounds(110, 9, 230, 20)
        lblRegKey.Text = "Registration key:"
        lblRegKey.SetBounds(8, 40, 100, 16)
        txtRegKey.SetBounds(110, 37, 230, 20)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(184, 68, 75, 23)
        cmdCancel.Text = "Cancel"
        cmdCancel.SetBounds(265, 68, 75, 23)
        ' The button's DialogResult closes the modal dialog with Cancel without needing a handler.
        cmdCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {lblCustName, txtCustName, lblRegKey, txtRegKey, cmdOK, cmdCancel})
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(350, 100)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Register"
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' Values are stored even when empty, which replaces any earlier name or key.
        SaveSetting("PowerEmailVerifier", "Settings", "CustName", txtCustName.Text.Trim)
        SaveSetting("PowerEmailVerifier", "Settings", "RegKey", txtRegKey.Text.Trim)
        CheckRegistration()
        ' DialogResult lets the caller of ShowDialog tell OK from Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
