<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExcludeLists
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExcludeLists))
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.lvWordExcludeList = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chkUseWordExcludeList = New System.Windows.Forms.CheckBox()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.imageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdAddWord = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveWord = New DevExpress.XtraEditors.SimpleButton()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.lvDomList = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chkUseDomainExcludeList = New System.Windows.Forms.CheckBox()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "")
        Me.ImageList3.Images.SetKeyName(1, "")
        Me.ImageList3.Images.SetKeyName(2, "delete.ico")
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Location = New System.Drawing.Point(3, 8)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(382, 255)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage3})
        Me.XtraTabControl1.Text = "XtraTabControl1"
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.lvWordExcludeList)
        Me.XtraTabPage1.Controls.Add(Me.chkUseWordExcludeList)
        Me.XtraTabPage1.Controls.Add(Me.SimpleButton1)
        Me.XtraTabPage1.Controls.Add(Me.cmdAddWord)
        Me.XtraTabPage1.Controls.Add(Me.cmdRemoveWord)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(373, 225)
        Me.XtraTabPage1.Text = "Word Exclude List"
        '
        'lvWordExcludeList
        '
        Me.lvWordExcludeList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvWordExcludeList.Location = New System.Drawing.Point(12, 33)
        Me.lvWordExcludeList.Name = "lvWordExcludeList"
        Me.lvWordExcludeList.Size = New System.Drawing.Size(349, 145)
        Me.lvWordExcludeList.TabIndex = 78
        Me.lvWordExcludeList.UseCompatibleStateImageBehavior = False
        Me.lvWordExcludeList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Word / Phrase Exclude List"
        Me.ColumnHeader2.Width = 325
        '
        'chkUseWordExcludeList
        '
        Me.chkUseWordExcludeList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUseWordExcludeList.Location = New System.Drawing.Point(12, 3)
        Me.chkUseWordExcludeList.Name = "chkUseWordExcludeList"
        Me.chkUseWordExcludeList.Size = New System.Drawing.Size(344, 26)
        Me.chkUseWordExcludeList.TabIndex = 77
        Me.chkUseWordExcludeList.Text = " Exclude addresses that have the following words in them!"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageIndex = 7
        Me.SimpleButton1.ImageList = Me.imageCollection2
        Me.SimpleButton1.Location = New System.Drawing.Point(12, 186)
        Me.SimpleButton1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(70, 30)
        Me.SimpleButton1.TabIndex = 76
        Me.SimpleButton1.Text = "Close"
        '
        'imageCollection2
        '
        Me.imageCollection2.ImageStream = CType(resources.GetObject("imageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'cmdAddWord
        '
        Me.cmdAddWord.ImageIndex = 4
        Me.cmdAddWord.ImageList = Me.imageCollection2
        Me.cmdAddWord.Location = New System.Drawing.Point(298, 186)
        Me.cmdAddWord.Name = "cmdAddWord"
        Me.cmdAddWord.Size = New System.Drawing.Size(64, 30)
        Me.cmdAddWord.TabIndex = 75
        Me.cmdAddWord.Text = "Add"
        '
        'cmdRemoveWord
        '
        Me.cmdRemoveWord.ImageIndex = 5
        Me.cmdRemoveWord.ImageList = Me.imageCollection2
        Me.cmdRemoveWord.Location = New System.Drawing.Point(212, 186)
        Me.cmdRemoveWord.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdRemoveWord.Name = "cmdRemoveWord"
        Me.cmdRemoveWord.Size = New System.Drawing.Size(80, 30)
        Me.cmdRemoveWord.TabIndex = 74
        Me.cmdRemoveWord.Text = " Remove"
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.SimpleButton5)
        Me.XtraTabPage3.Controls.Add(Me.SimpleButton6)
        Me.XtraTabPage3.Controls.Add(Me.SimpleButton7)
        Me.XtraTabPage3.Controls.Add(Me.lvDomList)
        Me.XtraTabPage3.Controls.Add(Me.chkUseDomainExcludeList)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(373, 224)
        Me.XtraTabPage3.Text = "Domain Exclude List"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.ImageIndex = 7
        Me.SimpleButton5.ImageList = Me.imageCollection2
        Me.SimpleButton5.Location = New System.Drawing.Point(12, 184)
        Me.SimpleButton5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(70, 30)
        Me.SimpleButton5.TabIndex = 82
        Me.SimpleButton5.Text = "Close"
        '
        'SimpleButton6
        '
        Me.SimpleButton6.ImageIndex = 4
        Me.SimpleButton6.ImageList = Me.imageCollection2
        Me.SimpleButton6.Location = New System.Drawing.Point(298, 184)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(64, 30)
        Me.SimpleButton6.TabIndex = 81
        Me.SimpleButton6.Text = "Add"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.ImageIndex = 5
        Me.SimpleButton7.ImageList = Me.imageCollection2
        Me.SimpleButton7.Location = New System.Drawing.Point(212, 184)
        Me.SimpleButton7.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(80, 30)
        Me.SimpleButton7.TabIndex = 80
        Me.SimpleButton7.Text = " Remove"
        '
        'lvDomList
        '
        Me.lvDomList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.lvDomList.Location = New System.Drawing.Point(14, 31)
        Me.lvDomList.Name = "lvDomList"
        Me.lvDomList.Size = New System.Drawing.Size(344, 147)
        Me.lvDomList.TabIndex = 13
        Me.lvDomList.UseCompatibleStateImageBehavior = False
        Me.lvDomList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Domain Exclude List"
        Me.ColumnHeader3.Width = 325
        '
        'chkUseDomainExcludeList
        '
        Me.chkUseDomainExcludeList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUseDomainExcludeList.Location = New System.Drawing.Point(14, 7)
        Me.chkUseDomainExcludeList.Name = "chkUseDomainExcludeList"
        Me.chkUseDomainExcludeList.Size = New System.Drawing.Size(344, 26)
        Me.chkUseDomainExcludeList.TabIndex = 12
        Me.chkUseDomainExcludeList.Text = " Exclude addresses from these top level domains or domains!"
        '
        'frmExcludeLists
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(389, 266)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExcludeLists"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exclude Lists..."
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdAddWord As DevExpress.XtraEditors.SimpleButton
    Private WithEvents imageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents cmdRemoveWord As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lvWordExcludeList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkUseWordExcludeList As System.Windows.Forms.CheckBox
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lvDomList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkUseDomainExcludeList As System.Windows.Forms.CheckBox
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
End Class
