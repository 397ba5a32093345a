Option Compare Text
Partial Class frmRegReminder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents cmdTryIt As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRegister As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdVisitWebSite As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdQuit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegReminder))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.cmdTryIt = New DevExpress.XtraEditors.SimpleButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdRegister = New DevExpress.XtraEditors.SimpleButton
        Me.cmdVisitWebSite = New DevExpress.XtraEditors.SimpleButton
        Me.cmdQuit = New DevExpress.XtraEditors.SimpleButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(8, 13)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(415, 60)
        Me.Panel2.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("MS Reference Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(102, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Version: 4.2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(74, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Power Email Verifier"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.WebBrowser1)
        Me.Panel1.Location = New System.Drawing.Point(8, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(415, 258)
        Me.Panel1.TabIndex = 37
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(413, 256)
        Me.WebBrowser1.TabIndex = 38
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        '
        'cmdTryIt
        '
        Me.cmdTryIt.ImageIndex = 0
        Me.cmdTryIt.ImageList = Me.ImageList1
        Me.cmdTryIt.Location = New System.Drawing.Point(8, 344)
        Me.cmdTryIt.Name = "cmdTryIt"
        Me.cmdTryIt.Size = New System.Drawing.Size(88, 27)
        Me.cmdTryIt.TabIndex = 38
        Me.cmdTryIt.Text = "Try It"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Check.ico")
        Me.ImageList1.Images.SetKeyName(1, "cancel.ico")
        Me.ImageList1.Images.SetKeyName(2, "home16.png")
        Me.ImageList1.Images.SetKeyName(3, "Icon_45.ico")
        '
        'cmdRegister
        '
        Me.cmdRegister.ImageIndex = 3
        Me.cmdRegister.ImageList = Me.ImageList1
        Me.cmdRegister.Location = New System.Drawing.Point(102, 344)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(100, 27)
        Me.cmdRegister.TabIndex = 39
        Me.cmdRegister.Text = "Register"
        '
        'cmdVisitWebSite
        '
        Me.cmdVisitWebSite.ImageIndex = 2
        Me.cmdVisitWebSite.ImageList = Me.ImageList1
        Me.cmdVisitWebSite.Location = New System.Drawing.Point(208, 344)
        Me.cmdVisitWebSite.Name = "cmdVisitWebSite"
        Me.cmdVisitWebSite.Size = New System.Drawing.Size(123, 27)
        Me.cmdVisitWebSite.TabIndex = 40
        Me.cmdVisitWebSite.Text = "Visit Web Site"
        '
        'cmdQuit
        '
        Me.cmdQuit.ImageIndex = 1
        Me.cmdQuit.ImageList = Me.ImageList1
        Me.cmdQuit.Location = New System.Drawing.Point(337, 344)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.Size = New System.Drawing.Size(82, 28)
        Me.cmdQuit.TabIndex = 41
        Me.cmdQuit.Text = "Quit"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.mail2_view
        Me.PictureBox1.Location = New System.Drawing.Point(23, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(45, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'frmRegReminder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(431, 385)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdQuit)
        Me.Controls.Add(Me.cmdVisitWebSite)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdTryIt)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegReminder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration Reminder"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
