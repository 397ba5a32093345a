Partial Class frmTools
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents chkSortAsc As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveDups As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lvEmailAddressFiles As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTargetFile As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtEmails As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SortSol1 As AxSORTSOLXLib.AxSortSol
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTools))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkSortAsc = New System.Windows.Forms.CheckBox
        Me.chkRemoveDups = New System.Windows.Forms.CheckBox
        Me.cmdStart = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lvEmailAddressFiles = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.txtTargetFile = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.txtEmails = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SortSol1 = New AxSORTSOLXLib.AxSortSol
        Me.GroupBox1.SuspendLayout()
        CType(Me.SortSol1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Email address files:"
        '
        'cmdAdd
        '
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(360, 40)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(64, 24)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add"
        '
        'cmdRemove
        '
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemove.Location = New System.Drawing.Point(360, 72)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(64, 24)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSortAsc)
        Me.GroupBox1.Controls.Add(Me.chkRemoveDups)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 168)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 64)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkSortAsc
        '
        Me.chkSortAsc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSortAsc.Location = New System.Drawing.Point(24, 40)
        Me.chkSortAsc.Name = "chkSortAsc"
        Me.chkSortAsc.Size = New System.Drawing.Size(264, 16)
        Me.chkSortAsc.TabIndex = 7
        Me.chkSortAsc.Text = "Sort addresses in ascending order"
        '
        'chkRemoveDups
        '
        Me.chkRemoveDups.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRemoveDups.Location = New System.Drawing.Point(24, 24)
        Me.chkRemoveDups.Name = "chkRemoveDups"
        Me.chkRemoveDups.Size = New System.Drawing.Size(176, 16)
        Me.chkRemoveDups.TabIndex = 6
        Me.chkRemoveDups.Text = "Remove duplicates"
        '
        'cmdStart
        '
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdStart.Location = New System.Drawing.Point(360, 264)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(64, 24)
        Me.cmdStart.TabIndex = 7
        Me.cmdStart.Text = "Start"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 264)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(240, 20)
        Me.ProgressBar1.TabIndex = 9
        '
        'lvEmailAddressFiles
        '
        Me.lvEmailAddressFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvEmailAddressFiles.Location = New System.Drawing.Point(8, 24)
        Me.lvEmailAddressFiles.Name = "lvEmailAddressFiles"
        Me.lvEmailAddressFiles.Size = New System.Drawing.Size(336, 80)
        Me.lvEmailAddressFiles.TabIndex = 11
        Me.lvEmailAddressFiles.UseCompatibleStateImageBehavior = False
        Me.lvEmailAddressFiles.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Location"
        Me.ColumnHeader1.Width = 265
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Emails"
        Me.ColumnHeader2.Width = 66
        '
        'txtTargetFile
        '
        Me.txtTargetFile.Location = New System.Drawing.Point(8, 136)
        Me.txtTargetFile.Name = "txtTargetFile"
        Me.txtTargetFile.ReadOnly = True
        Me.txtTargetFile.Size = New System.Drawing.Size(336, 20)
        Me.txtTargetFile.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(256, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Save processed addresses to this file:"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Location = New System.Drawing.Point(360, 136)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(64, 24)
        Me.cmdBrowse.TabIndex = 14
        Me.cmdBrowse.Text = "Browse"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Progress:"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "Emails"
        '
        'txtEmails
        '
        Me.txtEmails.BackColor = System.Drawing.SystemColors.Control
        Me.txtEmails.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtEmails.Location = New System.Drawing.Point(256, 264)
        Me.txtEmails.Name = "txtEmails"
        Me.txtEmails.ReadOnly = True
        Me.txtEmails.Size = New System.Drawing.Size(88, 20)
        Me.txtEmails.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(256, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Emails:"
        '
        'SortSol1
        '
        Me.SortSol1.Enabled = True
        Me.SortSol1.Location = New System.Drawing.Point(368, 192)
        Me.SortSol1.Name = "SortSol1"
        Me.SortSol1.OcxState = CType(resources.GetObject("SortSol1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SortSol1.Size = New System.Drawing.Size(40, 32)
        Me.SortSol1.TabIndex = 18
        '
        'frmTools
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(444, 306)
        Me.Controls.Add(Me.SortSol1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmails)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTargetFile)
        Me.Controls.Add(Me.lvEmailAddressFiles)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTools"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List management utility"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.SortSol1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
