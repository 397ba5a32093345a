Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCheckOne = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem32 = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem
        Me.mnuThemeTheAsphaltWorld = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeiMaginary = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeBlack = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeBlue = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeOffice2007Silver = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeOffice2007Black = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeOffice2007Blue = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeLilian = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThemeCarmel = New DevExpress.XtraBars.BarCheckItem
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem35 = New DevExpress.XtraBars.BarButtonItem
        Me.mnuHelpTips = New DevExpress.XtraBars.BarButtonItem
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.tbImport = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbSave = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbStart = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbStop = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbReset = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbPrint = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbLogs = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbExclude = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbCheck1 = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbSettings = New DevExpress.XtraBars.BarLargeButtonItem
        Me.BarLargeButtonItem15 = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbHelp = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbHome = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbExit = New DevExpress.XtraBars.BarLargeButtonItem
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.sbPanel1 = New DevExpress.XtraBars.BarStaticItem
        Me.sbCheckedEmails = New DevExpress.XtraBars.BarStaticItem
        Me.sbValidEmails = New DevExpress.XtraBars.BarStaticItem
        Me.sbInvalidEmails = New DevExpress.XtraBars.BarStaticItem
        Me.ProgressBarStatusBar = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPanelBottomPane = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel3_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.lvEvents = New DevExpress.XtraTreeList.TreeList
        Me.Time = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Operation = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.panelContainer1 = New DevExpress.XtraBars.Docking.DockPanel
        Me.SmtpDockPanel = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.txtDebug = New System.Windows.Forms.RichTextBox
        Me.WhoisDockPanel = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.txtWhoisInfo = New System.Windows.Forms.RichTextBox
        Me.lvVerifyResults = New DevExpress.XtraTreeList.TreeList
        Me.Email = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Status = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Comments = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.MxServer = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TimeFinished = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.lstCharset = New System.Windows.Forms.ComboBox
        Me.ContextMenuSaveEmails = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveVerifiedEmailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveUnverifiedEmailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuPrint = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintVerifyLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewVerifyResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuLogs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuViewCurrentVerifiedResults = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewPreviouslySavedVerifiedResults = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuExportToExcelFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.AutoSaveTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanelBottomPane.SuspendLayout()
        Me.DockPanel3_Container.SuspendLayout()
        CType(Me.lvEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelContainer1.SuspendLayout()
        Me.SmtpDockPanel.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        Me.WhoisDockPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.lvVerifyResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuSaveEmails.SuspendLayout()
        Me.ContextMenuPrint.SuspendLayout()
        Me.ContextMenuLogs.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.BarButtonItem3, Me.BarButtonItem9, Me.BarSubItem3, Me.mnuCheckOne, Me.BarButtonItem32, Me.BarButtonItem35, Me.BarButtonItem31, Me.BarButtonItem4, Me.BarSubItem2, Me.BarButtonItem10, Me.BarSubItem6, Me.mnuThemeTheAsphaltWorld, Me.mnuThemeiMaginary, Me.mnuThemeBlack, Me.mnuThemeBlue, Me.mnuThemeOffice2007Silver, Me.mnuThemeOffice2007Black, Me.mnuThemeOffice2007Blue, Me.mnuThemeLilian, Me.mnuThemeCarmel, Me.BarSubItem7, Me.BarButtonItem6, Me.mnuHelpTips, Me.BarButtonItem7, Me.BarButtonItem8, Me.tbImport, Me.tbSave, Me.tbStart, Me.tbStop, Me.tbReset, Me.tbPrint, Me.tbLogs, Me.tbExclude, Me.tbCheck1, Me.tbSettings, Me.BarLargeButtonItem15, Me.tbHelp, Me.tbHome, Me.tbExit, Me.sbPanel1, Me.sbCheckedEmails, Me.sbValidEmails, Me.sbInvalidEmails, Me.ProgressBarStatusBar})
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 45
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Main menu"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7)})
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Main menu"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "File"
        Me.BarSubItem1.Id = 0
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem9, True)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Import Email List..."
        Me.BarButtonItem3.Id = 1
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Help"
        Me.BarButtonItem6.Id = 2
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Logs"
        Me.BarSubItem2.Id = 3
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem10)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Visit Home Page"
        Me.BarButtonItem7.Id = 4
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Register..."
        Me.BarButtonItem8.Id = 5
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Exit"
        Me.BarButtonItem9.Id = 6
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'mnuCheckOne
        '
        Me.mnuCheckOne.Caption = "Check One Email..."
        Me.mnuCheckOne.Id = 7
        Me.mnuCheckOne.Name = "mnuCheckOne"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Tools"
        Me.BarSubItem3.Id = 8
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCheckOne), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem32), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem35), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem31, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem4)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Settings..."
        Me.BarButtonItem4.Id = 9
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "View Current Verified Results"
        Me.BarButtonItem10.Id = 10
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonItem31
        '
        Me.BarButtonItem31.Caption = "Exclude Lists..."
        Me.BarButtonItem31.Id = 11
        Me.BarButtonItem31.Name = "BarButtonItem31"
        '
        'BarButtonItem32
        '
        Me.BarButtonItem32.Caption = "Whois Lookup..."
        Me.BarButtonItem32.Id = 12
        Me.BarButtonItem32.Name = "BarButtonItem32"
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Themes"
        Me.BarSubItem6.Id = 13
        Me.BarSubItem6.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeTheAsphaltWorld), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeiMaginary), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeBlack), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeBlue), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeOffice2007Silver), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeOffice2007Black), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeOffice2007Blue), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeLilian), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThemeCarmel)})
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'mnuThemeTheAsphaltWorld
        '
        Me.mnuThemeTheAsphaltWorld.Caption = "The Asphalt World"
        Me.mnuThemeTheAsphaltWorld.Id = 14
        Me.mnuThemeTheAsphaltWorld.Name = "mnuThemeTheAsphaltWorld"
        '
        'mnuThemeiMaginary
        '
        Me.mnuThemeiMaginary.Caption = "iMaginary"
        Me.mnuThemeiMaginary.Id = 15
        Me.mnuThemeiMaginary.Name = "mnuThemeiMaginary"
        '
        'mnuThemeBlack
        '
        Me.mnuThemeBlack.Caption = "Black"
        Me.mnuThemeBlack.Id = 16
        Me.mnuThemeBlack.Name = "mnuThemeBlack"
        '
        'mnuThemeBlue
        '
        Me.mnuThemeBlue.Caption = "Blue"
        Me.mnuThemeBlue.Id = 17
        Me.mnuThemeBlue.Name = "mnuThemeBlue"
        '
        'mnuThemeOffice2007Silver
        '
        Me.mnuThemeOffice2007Silver.Caption = "Office 2007 Silver"
        Me.mnuThemeOffice2007Silver.Id = 18
        Me.mnuThemeOffice2007Silver.Name = "mnuThemeOffice2007Silver"
        '
        'mnuThemeOffice2007Black
        '
        Me.mnuThemeOffice2007Black.Caption = "Office 2007 Black"
        Me.mnuThemeOffice2007Black.Id = 19
        Me.mnuThemeOffice2007Black.Name = "mnuThemeOffice2007Black"
        '
        'mnuThemeOffice2007Blue
        '
        Me.mnuThemeOffice2007Blue.Caption = "Office 2007 Blue"
        Me.mnuThemeOffice2007Blue.Checked = True
        Me.mnuThemeOffice2007Blue.Id = 20
        Me.mnuThemeOffice2007Blue.Name = "mnuThemeOffice2007Blue"
        '
        'mnuThemeLilian
        '
        Me.mnuThemeLilian.Caption = "Lilian"
        Me.mnuThemeLilian.Id = 21
        Me.mnuThemeLilian.Name = "mnuThemeLilian"
        '
        'mnuThemeCarmel
        '
        Me.mnuThemeCarmel.Caption = "Caramel"
        Me.mnuThemeCarmel.Id = 22
        Me.mnuThemeCarmel.Name = "mnuThemeCarmel"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Help"
        Me.BarSubItem7.Id = 23
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuHelpTips), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem7, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem8)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'BarButtonItem35
        '
        Me.BarButtonItem35.Caption = "Email List Utility..."
        Me.BarButtonItem35.Id = 24
        Me.BarButtonItem35.Name = "BarButtonItem35"
        '
        'mnuHelpTips
        '
        Me.mnuHelpTips.Caption = "Tips"
        Me.mnuHelpTips.Id = 25
        Me.mnuHelpTips.Name = "mnuHelpTips"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Tools"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tbSave), New DevExpress.XtraBars.LinkPersistInfo(Me.tbStart, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbStop), New DevExpress.XtraBars.LinkPersistInfo(Me.tbReset), New DevExpress.XtraBars.LinkPersistInfo(Me.tbPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbLogs), New DevExpress.XtraBars.LinkPersistInfo(Me.tbExclude, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbCheck1), New DevExpress.XtraBars.LinkPersistInfo(Me.tbSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BarLargeButtonItem15), New DevExpress.XtraBars.LinkPersistInfo(Me.tbHelp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbHome), New DevExpress.XtraBars.LinkPersistInfo(Me.tbExit, True)})
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Tools"
        '
        'tbImport
        '
        Me.tbImport.Caption = "Import"
        Me.tbImport.Hint = "Import an email list"
        Me.tbImport.Id = 26
        Me.tbImport.Name = "tbImport"
        '
        'tbSave
        '
        Me.tbSave.Caption = "Save"
        Me.tbSave.Hint = "Save verified or unverified emails"
        Me.tbSave.Id = 27
        Me.tbSave.Name = "tbSave"
        '
        'tbStart
        '
        Me.tbStart.Caption = "Start"
        Me.tbStart.Enabled = False
        Me.tbStart.Hint = "Start verifying the list"
        Me.tbStart.Id = 28
        Me.tbStart.Name = "tbStart"
        '
        'tbStop
        '
        Me.tbStop.Caption = "Stop"
        Me.tbStop.Enabled = False
        Me.tbStop.Hint = "Stop verifying"
        Me.tbStop.Id = 29
        Me.tbStop.Name = "tbStop"
        '
        'tbReset
        '
        Me.tbReset.Caption = "Reset"
        Me.tbReset.Enabled = False
        Me.tbReset.Hint = "Clear the list and the results"
        Me.tbReset.Id = 30
        Me.tbReset.Name = "tbReset"
        '
        'tbPrint
        '
        Me.tbPrint.Caption = "Print"
        Me.tbPrint.Hint = "Print the logs or the results"
        Me.tbPrint.Id = 31
        Me.tbPrint.Name = "tbPrint"
        '
        'tbLogs
        '
        Me.tbLogs.Caption = "Logs"
        Me.tbLogs.Hint = "View or export the verified results"
        Me.tbLogs.Id = 32
        Me.tbLogs.Name = "tbLogs"
        '
        'tbExclude
        '
        Me.tbExclude.Caption = "Exclude"
        Me.tbExclude.Hint = "Edit the word and domain exclude lists"
        Me.tbExclude.Id = 33
        Me.tbExclude.Name = "tbExclude"
        '
        'tbCheck1
        '
        Me.tbCheck1.Caption = "Check One"
        Me.tbCheck1.Hint = "Check one email address"
        Me.tbCheck1.Id = 34
        Me.tbCheck1.Name = "tbCheck1"
        '
        'tbSettings
        '
        Me.tbSettings.Caption = "Settings"
        Me.tbSettings.Hint = "Verify settings"
        Me.tbSettings.Id = 35
        Me.tbSettings.Name = "tbSettings"
        '
        'BarLargeButtonItem15
        '
        Me.BarLargeButtonItem15.Caption = "List Utility"
        Me.BarLargeButtonItem15.Hint = "Merge, sort and de-duplicate email address files"
        Me.BarLargeButtonItem15.Id = 36
        Me.BarLargeButtonItem15.Name = "BarLargeButtonItem15"
        '
        'tbHelp
        '
        Me.tbHelp.Caption = "Help"
        Me.tbHelp.Id = 37
        Me.tbHelp.Name = "tbHelp"
        '
        'tbHome
        '
        Me.tbHome.Caption = "Home"
        Me.tbHome.Hint = "Visit the web site"
        Me.tbHome.Id = 38
        Me.tbHome.Name = "tbHome"
        '
        'tbExit
        '
        Me.tbExit.Caption = "Exit"
        Me.tbExit.Id = 39
        Me.tbExit.Name = "tbExit"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbPanel1), New DevExpress.XtraBars.LinkPersistInfo(Me.sbCheckedEmails), New DevExpress.XtraBars.LinkPersistInfo(Me.sbValidEmails), New DevExpress.XtraBars.LinkPersistInfo(Me.sbInvalidEmails), New DevExpress.XtraBars.LinkPersistInfo(Me.ProgressBarStatusBar)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'sbPanel1
        '
        Me.sbPanel1.Caption = "Emails: 0"
        Me.sbPanel1.Id = 40
        Me.sbPanel1.Name = "sbPanel1"
        Me.sbPanel1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbCheckedEmails
        '
        Me.sbCheckedEmails.Caption = "Checked Emails: 0"
        Me.sbCheckedEmails.Id = 41
        Me.sbCheckedEmails.Name = "sbCheckedEmails"
        Me.sbCheckedEmails.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbValidEmails
        '
        Me.sbValidEmails.Caption = "Valid Emails: 0"
        Me.sbValidEmails.Id = 42
        Me.sbValidEmails.Name = "sbValidEmails"
        Me.sbValidEmails.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbInvalidEmails
        '
        Me.sbInvalidEmails.Caption = "Unverified Emails: 0"
        Me.sbInvalidEmails.Id = 43
        Me.sbInvalidEmails.Name = "sbInvalidEmails"
        Me.sbInvalidEmails.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'ProgressBarStatusBar
        '
        Me.ProgressBarStatusBar.AutoFillWidth = True
        Me.ProgressBarStatusBar.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarStatusBar.Id = 44
        Me.ProgressBarStatusBar.Name = "ProgressBarStatusBar"
        Me.ProgressBarStatusBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanelBottomPane, Me.panelContainer1})
        '
        'DockPanelBottomPane
        '
        Me.DockPanelBottomPane.Controls.Add(Me.DockPanel3_Container)
        Me.DockPanelBottomPane.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanelBottomPane.Location = New System.Drawing.Point(0, 410)
        Me.DockPanelBottomPane.Name = "DockPanelBottomPane"
        Me.DockPanelBottomPane.Size = New System.Drawing.Size(800, 150)
        Me.DockPanelBottomPane.Text = "Events"
        '
        'DockPanel3_Container
        '
        Me.DockPanel3_Container.Controls.Add(Me.lvEvents)
        Me.DockPanel3_Container.Location = New System.Drawing.Point(3, 25)
        Me.DockPanel3_Container.Name = "DockPanel3_Container"
        Me.DockPanel3_Container.Size = New System.Drawing.Size(794, 122)
        Me.DockPanel3_Container.TabIndex = 0
        '
        'lvEvents
        '
        Me.lvEvents.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Time, Me.Operation})
        Me.lvEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvEvents.Location = New System.Drawing.Point(0, 0)
        Me.lvEvents.Name = "lvEvents"
        Me.lvEvents.OptionsBehavior.Editable = False
        Me.lvEvents.Size = New System.Drawing.Size(794, 122)
        Me.lvEvents.TabIndex = 0
        '
        'Time
        '
        Me.Time.Caption = "Time"
        Me.Time.FieldName = "Time"
        Me.Time.Name = "Time"
        Me.Time.VisibleIndex = 0
        Me.Time.Width = 120
        '
        'Operation
        '
        Me.Operation.Caption = "Operation"
        Me.Operation.FieldName = "Operation"
        Me.Operation.Name = "Operation"
        Me.Operation.VisibleIndex = 1
        Me.Operation.Width = 600
        '
        'panelContainer1
        '
        Me.panelContainer1.ActiveChild = Me.SmtpDockPanel
        Me.panelContainer1.Controls.Add(Me.SmtpDockPanel)
        Me.panelContainer1.Controls.Add(Me.WhoisDockPanel)
        Me.panelContainer1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer1.Location = New System.Drawing.Point(520, 0)
        Me.panelContainer1.Name = "panelContainer1"
        Me.panelContainer1.Size = New System.Drawing.Size(280, 410)
        Me.panelContainer1.Tabbed = True
        Me.panelContainer1.Text = "panelContainer1"
        '
        'SmtpDockPanel
        '
        Me.SmtpDockPanel.Controls.Add(Me.DockPanel2_Container)
        Me.SmtpDockPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.SmtpDockPanel.Location = New System.Drawing.Point(3, 25)
        Me.SmtpDockPanel.Name = "SmtpDockPanel"
        Me.SmtpDockPanel.Size = New System.Drawing.Size(274, 359)
        Me.SmtpDockPanel.Text = "SMTP Session Log"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.txtDebug)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(274, 359)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'txtDebug
        '
        Me.txtDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDebug.Location = New System.Drawing.Point(0, 0)
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ReadOnly = True
        Me.txtDebug.Size = New System.Drawing.Size(274, 359)
        Me.txtDebug.TabIndex = 0
        Me.txtDebug.Text = ""
        '
        'WhoisDockPanel
        '
        Me.WhoisDockPanel.Controls.Add(Me.DockPanel1_Container)
        Me.WhoisDockPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.WhoisDockPanel.Location = New System.Drawing.Point(3, 25)
        Me.WhoisDockPanel.Name = "WhoisDockPanel"
        Me.WhoisDockPanel.Size = New System.Drawing.Size(274, 359)
        Me.WhoisDockPanel.Text = "Whois Information"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.txtWhoisInfo)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(274, 359)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'txtWhoisInfo
        '
        Me.txtWhoisInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhoisInfo.Location = New System.Drawing.Point(0, 0)
        Me.txtWhoisInfo.Name = "txtWhoisInfo"
        Me.txtWhoisInfo.ReadOnly = True
        Me.txtWhoisInfo.Size = New System.Drawing.Size(274, 359)
        Me.txtWhoisInfo.TabIndex = 0
        Me.txtWhoisInfo.Text = ""
        '
        'lvVerifyResults
        '
        Me.lvVerifyResults.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Email, Me.Status, Me.Comments, Me.MxServer, Me.TimeFinished})
        Me.lvVerifyResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvVerifyResults.Location = New System.Drawing.Point(0, 0)
        Me.lvVerifyResults.Name = "lvVerifyResults"
        Me.lvVerifyResults.OptionsBehavior.Editable = False
        Me.lvVerifyResults.Size = New System.Drawing.Size(520, 410)
        Me.lvVerifyResults.TabIndex = 0
        '
        'Email
        '
        Me.Email.Caption = "Email"
        Me.Email.FieldName = "Email"
        Me.Email.Name = "Email"
        Me.Email.VisibleIndex = 0
        Me.Email.Width = 200
        '
        'Status
        '
        Me.Status.Caption = "Status"
        Me.Status.FieldName = "Status"
        Me.Status.Name = "Status"
        Me.Status.VisibleIndex = 1
        Me.Status.Width = 100
        '
        'Comments
        '
        Me.Comments.Caption = "Comments"
        Me.Comments.FieldName = "Comments"
        Me.Comments.Name = "Comments"
        Me.Comments.VisibleIndex = 2
        Me.Comments.Width = 150
        '
        'MxServer
        '
        Me.MxServer.Caption = "MX Server"
        Me.MxServer.FieldName = "MxServer"
        Me.MxServer.Name = "MxServer"
        Me.MxServer.VisibleIndex = 3
        Me.MxServer.Width = 150
        '
        'TimeFinished
        '
        Me.TimeFinished.Caption = "Time Finished"
        Me.TimeFinished.FieldName = "Time Finished"
        Me.TimeFinished.Name = "TimeFinished"
        Me.TimeFinished.VisibleIndex = 4
        Me.TimeFinished.Width = 120
        '
        'lstCharset
        '
        Me.lstCharset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCharset.Location = New System.Drawing.Point(0, 0)
        Me.lstCharset.Name = "lstCharset"
        Me.lstCharset.Size = New System.Drawing.Size(200, 21)
        Me.lstCharset.TabIndex = 1
        Me.lstCharset.Visible = False
        '
        'ContextMenuSaveEmails
        '
        Me.ContextMenuSaveEmails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveVerifiedEmailsToolStripMenuItem, Me.SaveUnverifiedEmailsToolStripMenuItem})
        Me.ContextMenuSaveEmails.Name = "ContextMenuSaveEmails"
        '
        'SaveVerifiedEmailsToolStripMenuItem
        '
        Me.SaveVerifiedEmailsToolStripMenuItem.Name = "SaveVerifiedEmailsToolStripMenuItem"
        Me.SaveVerifiedEmailsToolStripMenuItem.Text = "Save Verified Emails"
        '
        'SaveUnverifiedEmailsToolStripMenuItem
        '
        Me.SaveUnverifiedEmailsToolStripMenuItem.Name = "SaveUnverifiedEmailsToolStripMenuItem"
        Me.SaveUnverifiedEmailsToolStripMenuItem.Text = "Save Unverified Emails"
        '
        'ContextMenuPrint
        '
        Me.ContextMenuPrint.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.PrintVerifyLogToolStripMenuItem, Me.PrintPreviewVerifyResultsToolStripMenuItem})
        Me.ContextMenuPrint.Name = "ContextMenuPrint"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "Print SMTP Session Log"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "Print Whois Information"
        '
        'PrintVerifyLogToolStripMenuItem
        '
        Me.PrintVerifyLogToolStripMenuItem.Name = "PrintVerifyLogToolStripMenuItem"
        Me.PrintVerifyLogToolStripMenuItem.Text = "Print Verify Results"
        '
        'PrintPreviewVerifyResultsToolStripMenuItem
        '
        Me.PrintPreviewVerifyResultsToolStripMenuItem.Name = "PrintPreviewVerifyResultsToolStripMenuItem"
        Me.PrintPreviewVerifyResultsToolStripMenuItem.Text = "Print Preview Verify Results"
        '
        'ContextMenuLogs
        '
        Me.ContextMenuLogs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewCurrentVerifiedResults, Me.ViewPreviouslySavedVerifiedResults, Me.ToolStripMenuExportToExcelFormat})
        Me.ContextMenuLogs.Name = "ContextMenuLogs"
        '
        'mnuViewCurrentVerifiedResults
        '
        Me.mnuViewCurrentVerifiedResults.Name = "mnuViewCurrentVerifiedResults"
        Me.mnuViewCurrentVerifiedResults.Text = "View Current Verified Results"
        '
        'ViewPreviouslySavedVerifiedResults
        '
        Me.ViewPreviouslySavedVerifiedResults.Name = "ViewPreviouslySavedVerifiedResults"
        Me.ViewPreviouslySavedVerifiedResults.Text = "View Previously Saved Results"
        '
        'ToolStripMenuExportToExcelFormat
        '
        Me.ToolStripMenuExportToExcelFormat.Name = "ToolStripMenuExportToExcelFormat"
        Me.ToolStripMenuExportToExcelFormat.Text = "Export To Excel Format"
        '
        'AutoSaveTimer
        '
        Me.AutoSaveTimer.Interval = 60000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.lvVerifyResults)
        Me.Controls.Add(Me.lstCharset)
        Me.Controls.Add(Me.panelContainer1)
        Me.Controls.Add(Me.DockPanelBottomPane)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Power Email Verifier"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanelBottomPane.ResumeLayout(False)
        Me.DockPanel3_Container.ResumeLayout(False)
        CType(Me.lvEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelContainer1.ResumeLayout(False)
        Me.SmtpDockPanel.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        Me.WhoisDockPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.lvVerifyResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuSaveEmails.ResumeLayout(False)
        Me.ContextMenuPrint.ResumeLayout(False)
        Me.ContextMenuLogs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarButtonItem35 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem10 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem11 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem38 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem39 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem40 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents sbPanel1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbCheckedEmails As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbValidEmails As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents sbSave As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbHelp As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbExit As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbCheck1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbHome As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DockPanelBottomPane As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel3_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents SmtpDockPanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents WhoisDockPanel As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents panelContainer1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents tbSettings As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents RepositoryItemTextEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BarButtonItem32 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLargeButtonItem13 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem14 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem15 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents RepositoryItemTextEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents ProgressBarStatusBar As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemTextEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents lvVerifyResults As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Email As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Status As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Comments As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents MxServer As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TimeFinished As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents lstCharset As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhoisInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents sbSave2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem41 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem42 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbSave As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ContextMenuSaveEmails As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveVerifiedEmailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarButtonItem43 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem44 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SaveUnverifiedEmailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuPrint As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbInvalidEmails As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents lvEvents As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Time As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Operation As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tbLogs As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents AutoSaveTimer As System.Windows.Forms.Timer
    Friend WithEvents txtDebug As System.Windows.Forms.RichTextBox
    Friend WithEvents BarSubItem12 As DevExpress.XtraBars.BarSubItem
#End Region
End Class
