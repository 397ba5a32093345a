<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTools
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTools))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSortAsc = New System.Windows.Forms.CheckBox()
        Me.chkRemoveDups = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtTargetFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tbExit = New DevExpress.XtraBars.BarButtonItem()
        Me.tbAddFile = New DevExpress.XtraBars.BarButtonItem()
        Me.tbRemoveFile = New DevExpress.XtraBars.BarButtonItem()
        Me.tbProcess = New DevExpress.XtraBars.BarButtonItem()
        Me.tbReset = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.sbEmails = New DevExpress.XtraBars.BarStaticItem()
        Me.sbProgressBar = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tbHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.lvEmailAddressFiles = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSortAsc)
        Me.GroupBox1.Controls.Add(Me.chkRemoveDups)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(15, 310)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(402, 77)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkSortAsc
        '
        Me.chkSortAsc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSortAsc.Location = New System.Drawing.Point(24, 43)
        Me.chkSortAsc.Name = "chkSortAsc"
        Me.chkSortAsc.Size = New System.Drawing.Size(264, 17)
        Me.chkSortAsc.TabIndex = 7
        Me.chkSortAsc.Text = "Sort addresses in ascending order"
        '
        'chkRemoveDups
        '
        Me.chkRemoveDups.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRemoveDups.Location = New System.Drawing.Point(24, 26)
        Me.chkRemoveDups.Name = "chkRemoveDups"
        Me.chkRemoveDups.Size = New System.Drawing.Size(176, 17)
        Me.chkRemoveDups.TabIndex = 6
        Me.chkRemoveDups.Text = "Remove duplicates"
        '
        'txtTargetFile
        '
        Me.txtTargetFile.BackColor = System.Drawing.Color.White
        Me.txtTargetFile.Location = New System.Drawing.Point(18, 269)
        Me.txtTargetFile.Name = "txtTargetFile"
        Me.txtTargetFile.ReadOnly = True
        Me.txtTargetFile.Size = New System.Drawing.Size(312, 20)
        Me.txtTargetFile.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(18, 252)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(256, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Save processed addresses to this file:"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "Emails"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imageCollection2
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.sbEmails, Me.sbProgressBar, Me.tbExit, Me.tbAddFile, Me.tbRemoveFile, Me.tbProcess, Me.tbHelp, Me.tbReset})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 8
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() { _
            New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbExit, "", False, True, False, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), _
            New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbAddFile, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), _
            New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbRemoveFile, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), _
            New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbProcess, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), _
            New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbReset, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tbExit
        '
        Me.tbExit.Caption = " Exit"
        Me.tbExit.Id = 2
        Me.tbExit.ImageIndex = 5
        Me.tbExit.Name = "tbExit"
        '
        'tbAddFile
        '
        Me.tbAddFile.Caption = "Add File"
        Me.tbAddFile.Id = 3
        Me.tbAddFile.ImageIndex = 8
        Me.tbAddFile.Name = "tbAddFile"
        '
        'tbRemoveFile
        '
        Me.tbRemoveFile.Caption = "Remove File"
        Me.tbRemoveFile.Id = 4
        Me.tbRemoveFile.ImageIndex = 7
        Me.tbRemoveFile.Name = "tbRemoveFile"
        '
        'tbProcess
        '
        Me.tbProcess.Caption = "Process Files"
        Me.tbProcess.Id = 5
        Me.tbProcess.ImageIndex = 10
        Me.tbProcess.Name = "tbProcess"
        '
        'tbReset
        '
        Me.tbReset.Caption = " Reset"
        Me.tbReset.Id = 7
        Me.tbReset.ImageIndex = 5
        Me.tbReset.Name = "tbReset"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        Me.Bar2.Visible = False
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() { _
            New DevExpress.XtraBars.LinkPersistInfo(Me.sbEmails), _
            New DevExpress.XtraBars.LinkPersistInfo(Me.sbProgressBar)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'sbEmails
        '
        Me.sbEmails.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbEmails.Caption = "Processed Emails: 0"
        Me.sbEmails.Id = 0
        Me.sbEmails.Name = "sbEmails"
        Me.sbEmails.TextAlignment = System.Drawing.StringAlignment.Near
        Me.sbEmails.Width = 32
        '
        'sbProgressBar
        '
        Me.sbProgressBar.AutoFillWidth = True
        Me.sbProgressBar.Edit = Me.RepositoryItemProgressBar1
        Me.sbProgressBar.Id = 1
        Me.sbProgressBar.Name = "sbProgressBar"
        Me.sbProgressBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'imageCollection2
        '
        Me.imageCollection2.ImageStream = CType(resources.GetObject("imageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'tbHelp
        '
        Me.tbHelp.Caption = "Help"
        Me.tbHelp.Id = 6
        Me.tbHelp.ImageIndex = 24
        Me.tbHelp.Name = "tbHelp"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvEmailAddressFiles)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Location = New System.Drawing.Point(15, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(402, 196)
        Me.Panel1.TabIndex = 22
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.Appearance.Options.UseTextOptions = True
        Me.SimpleButton1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.SimpleButton1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SimpleButton1.Location = New System.Drawing.Point(0, 0)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(402, 23)
        Me.SimpleButton1.TabIndex = 0
        Me.SimpleButton1.Text = "Email Address Files"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.ImageIndex = 0
        Me.cmdBrowse.ImageList = Me.imageCollection2
        Me.cmdBrowse.Location = New System.Drawing.Point(339, 263)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(78, 26)
        Me.cmdBrowse.TabIndex = 62
        Me.cmdBrowse.Text = "Browse"
        '
        'lvEmailAddressFiles
        '
        Me.lvEmailAddressFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvEmailAddressFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvEmailAddressFiles.Location = New System.Drawing.Point(0, 23)
        Me.lvEmailAddressFiles.Name = "lvEmailAddressFiles"
        Me.lvEmailAddressFiles.Size = New System.Drawing.Size(402, 173)
        Me.lvEmailAddressFiles.TabIndex = 30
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
        'frmTools
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(431, 428)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTargetFile)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTools"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email Address File Merge Utility"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSortAsc As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveDups As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTargetFile As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents sbEmails As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbProgressBar As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbAddFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbRemoveFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbProcess As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbReset As DevExpress.XtraBars.BarButtonItem
    Private WithEvents imageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents lvEmailAddressFiles As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
End Class
