Partial Class frmSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents optAutoDetect As System.Windows.Forms.RadioButton
    Friend WithEvents optUseThisDnsSvr As System.Windows.Forms.RadioButton
    Friend WithEvents txtAutoDetectDnsServer As System.Windows.Forms.TextBox
    Friend WithEvents txtUseThisDnsServer As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSavedEmailsPath As System.Windows.Forms.TextBox
    Friend WithEvents chkSaveCopy As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TimeOutSetting As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents txtTempFilePath As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SmtpTimeOut As System.Windows.Forms.NumericUpDown
    Protected WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ThreadsToUse As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFromEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents chkSaveLogs As System.Windows.Forms.CheckBox
    Protected Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtLogPath As System.Windows.Forms.TextBox
    Private WithEvents imageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Protected WithEvents cmdBrowseLogFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdQueryServer As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkSaveLogs = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtLogPath = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFromEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ThreadsToUse = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SmtpTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmdQueryServer = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TimeOutSetting = New System.Windows.Forms.NumericUpDown()
        Me.txtAutoDetectDnsServer = New System.Windows.Forms.TextBox()
        Me.optAutoDetect = New System.Windows.Forms.RadioButton()
        Me.optUseThisDnsSvr = New System.Windows.Forms.RadioButton()
        Me.txtUseThisDnsServer = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtTempFilePath = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtSavedEmailsPath = New System.Windows.Forms.TextBox()
        Me.chkSaveCopy = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdBrowseLogFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.ThreadsToUse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmtpTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.TimeOutSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(2, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(383, 267)
        Me.TabControl1.TabIndex = 3
        Me.TabControl1.Tag = ""
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.cmdBrowseLogFolder)
        Me.TabPage2.Controls.Add(Me.chkSaveLogs)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txtLogPath)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txtFromEmailAddress)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.ThreadsToUse)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.SmtpTimeOut)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(375, 241)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "General Settings"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkSaveLogs
        '
        Me.chkSaveLogs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSaveLogs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveLogs.Location = New System.Drawing.Point(142, 160)
        Me.chkSaveLogs.Name = "chkSaveLogs"
        Me.chkSaveLogs.Size = New System.Drawing.Size(109, 25)
        Me.chkSaveLogs.TabIndex = 50
        Me.chkSaveLogs.Text = "Save Session Logs"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(46, 186)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 27)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Output Folder:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLogPath
        '
        Me.txtLogPath.Location = New System.Drawing.Point(142, 192)
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.Size = New System.Drawing.Size(182, 20)
        Me.txtLogPath.TabIndex = 48
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(17, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 17)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "From Email Address:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFromEmailAddress
        '
        Me.txtFromEmailAddress.Location = New System.Drawing.Point(142, 116)
        Me.txtFromEmailAddress.Name = "txtFromEmailAddress"
        Me.txtFromEmailAddress.Size = New System.Drawing.Size(182, 20)
        Me.txtFromEmailAddress.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(61, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 17)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Threads:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThreadsToUse
        '
        Me.ThreadsToUse.Location = New System.Drawing.Point(142, 33)
        Me.ThreadsToUse.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ThreadsToUse.Name = "ThreadsToUse"
        Me.ThreadsToUse.Size = New System.Drawing.Size(48, 20)
        Me.ThreadsToUse.TabIndex = 12
        Me.ThreadsToUse.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ThreadsToUse.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(24, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Mail server time out:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SmtpTimeOut
        '
        Me.SmtpTimeOut.Location = New System.Drawing.Point(142, 69)
        Me.SmtpTimeOut.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SmtpTimeOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SmtpTimeOut.Name = "SmtpTimeOut"
        Me.SmtpTimeOut.Size = New System.Drawing.Size(48, 20)
        Me.SmtpTimeOut.TabIndex = 8
        Me.SmtpTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SmtpTimeOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.cmdQueryServer)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.TimeOutSetting)
        Me.TabPage3.Controls.Add(Me.txtAutoDetectDnsServer)
        Me.TabPage3.Controls.Add(Me.optAutoDetect)
        Me.TabPage3.Controls.Add(Me.optUseThisDnsSvr)
        Me.TabPage3.Controls.Add(Me.txtUseThisDnsServer)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(375, 241)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "DNS Settings"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmdQueryServer
        '
        Me.cmdQueryServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQueryServer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQueryServer.Location = New System.Drawing.Point(280, 52)
        Me.cmdQueryServer.Name = "cmdQueryServer"
        Me.cmdQueryServer.Size = New System.Drawing.Size(48, 22)
        Me.cmdQueryServer.TabIndex = 8
        Me.cmdQueryServer.Text = "Query"
        Me.cmdQueryServer.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(77, 174)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 18)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Dns server time out:"
        '
        'TimeOutSetting
        '
        Me.TimeOutSetting.Location = New System.Drawing.Point(197, 170)
        Me.TimeOutSetting.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.TimeOutSetting.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimeOutSetting.Name = "TimeOutSetting"
        Me.TimeOutSetting.Size = New System.Drawing.Size(48, 20)
        Me.TimeOutSetting.TabIndex = 4
        Me.TimeOutSetting.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TimeOutSetting.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtAutoDetectDnsServer
        '
        Me.txtAutoDetectDnsServer.Location = New System.Drawing.Point(80, 52)
        Me.txtAutoDetectDnsServer.Name = "txtAutoDetectDnsServer"
        Me.txtAutoDetectDnsServer.Size = New System.Drawing.Size(192, 20)
        Me.txtAutoDetectDnsServer.TabIndex = 3
        '
        'optAutoDetect
        '
        Me.optAutoDetect.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.optAutoDetect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAutoDetect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.optAutoDetect.Location = New System.Drawing.Point(80, 26)
        Me.optAutoDetect.Name = "optAutoDetect"
        Me.optAutoDetect.Size = New System.Drawing.Size(192, 17)
        Me.optAutoDetect.TabIndex = 2
        Me.optAutoDetect.Text = "Automatically detect Dns server"
        Me.optAutoDetect.UseVisualStyleBackColor = False
        '
        'optUseThisDnsSvr
        '
        Me.optUseThisDnsSvr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.optUseThisDnsSvr.Checked = True
        Me.optUseThisDnsSvr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optUseThisDnsSvr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.optUseThisDnsSvr.Location = New System.Drawing.Point(80, 95)
        Me.optUseThisDnsSvr.Name = "optUseThisDnsSvr"
        Me.optUseThisDnsSvr.Size = New System.Drawing.Size(136, 17)
        Me.optUseThisDnsSvr.TabIndex = 1
        Me.optUseThisDnsSvr.TabStop = True
        Me.optUseThisDnsSvr.Text = "Use this Dns server"
        Me.optUseThisDnsSvr.UseVisualStyleBackColor = False
        '
        'txtUseThisDnsServer
        '
        Me.txtUseThisDnsServer.Location = New System.Drawing.Point(80, 121)
        Me.txtUseThisDnsServer.Name = "txtUseThisDnsServer"
        Me.txtUseThisDnsServer.Size = New System.Drawing.Size(192, 20)
        Me.txtUseThisDnsServer.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.Button5)
        Me.TabPage4.Controls.Add(Me.txtTempFilePath)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.cmdBrowse)
        Me.TabPage4.Controls.Add(Me.txtSavedEmailsPath)
        Me.TabPage4.Controls.Add(Me.chkSaveCopy)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(375, 241)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Auto Save"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 17)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Temp file location:"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button5.Location = New System.Drawing.Point(312, 103)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 22)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "..."
        Me.Button5.UseVisualStyleBackColor = False
        '
        'txtTempFilePath
        '
        Me.txtTempFilePath.Location = New System.Drawing.Point(16, 103)
        Me.txtTempFilePath.Name = "txtTempFilePath"
        Me.txtTempFilePath.ReadOnly = True
        Me.txtTempFilePath.Size = New System.Drawing.Size(288, 20)
        Me.txtTempFilePath.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Save to this location:"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdBrowse.Enabled = False
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Location = New System.Drawing.Point(312, 198)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowse.TabIndex = 3
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtSavedEmailsPath
        '
        Me.txtSavedEmailsPath.Enabled = False
        Me.txtSavedEmailsPath.Location = New System.Drawing.Point(16, 198)
        Me.txtSavedEmailsPath.Name = "txtSavedEmailsPath"
        Me.txtSavedEmailsPath.Size = New System.Drawing.Size(288, 20)
        Me.txtSavedEmailsPath.TabIndex = 2
        '
        'chkSaveCopy
        '
        Me.chkSaveCopy.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSaveCopy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkSaveCopy.Location = New System.Drawing.Point(16, 155)
        Me.chkSaveCopy.Name = "chkSaveCopy"
        Me.chkSaveCopy.Size = New System.Drawing.Size(328, 17)
        Me.chkSaveCopy.TabIndex = 1
        Me.chkSaveCopy.Text = "Save a copy of all saved verified emails."
        Me.chkSaveCopy.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(16, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(336, 69)
        Me.Label2.TabIndex = 0
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 250
        '
        'imageCollection2
        '
        Me.imageCollection2.ImageStream = CType(resources.GetObject("imageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'cmdSave
        '
        Me.cmdSave.ImageIndex = 1
        Me.cmdSave.ImageList = Me.imageCollection2
        Me.cmdSave.Location = New System.Drawing.Point(299, 282)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(78, 30)
        Me.cmdSave.TabIndex = 77
        Me.cmdSave.Text = "Save"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageIndex = 3
        Me.SimpleButton1.ImageList = Me.imageCollection2
        Me.SimpleButton1.Location = New System.Drawing.Point(205, 282)
        Me.SimpleButton1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(78, 30)
        Me.SimpleButton1.TabIndex = 76
        Me.SimpleButton1.Text = "Cancel"
        '
        'cmdBrowseLogFolder
        '
        Me.cmdBrowseLogFolder.ImageIndex = 2
        Me.cmdBrowseLogFolder.ImageList = Me.imageCollection2
        Me.cmdBrowseLogFolder.Location = New System.Drawing.Point(330, 186)
        Me.cmdBrowseLogFolder.LookAndFeel.SkinName = "The Asphalt World"
        Me.cmdBrowseLogFolder.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdBrowseLogFolder.LookAndFeel.UseWindowsXPTheme = True
        Me.cmdBrowseLogFolder.Name = "cmdBrowseLogFolder"
        Me.cmdBrowseLogFolder.Size = New System.Drawing.Size(24, 24)
        Me.cmdBrowseLogFolder.TabIndex = 76
        '
        'frmSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(389, 316)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Program Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ThreadsToUse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmtpTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.TimeOutSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
