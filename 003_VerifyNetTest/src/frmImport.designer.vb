<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFirstRowHasFieldNames = New System.Windows.Forms.Label
        Me.chk1stRowHasNames = New System.Windows.Forms.CheckBox
        Me.lstFileType = New System.Windows.Forms.CheckedListBox
        Me.grpDelimiters = New System.Windows.Forms.GroupBox
        Me.txtOtherDelimiter = New System.Windows.Forms.TextBox
        Me.optOther = New System.Windows.Forms.RadioButton
        Me.optComma = New System.Windows.Forms.RadioButton
        Me.optSemicolon = New System.Windows.Forms.RadioButton
        Me.optTab = New System.Windows.Forms.RadioButton
        Me.grpTextQualifiers = New System.Windows.Forms.GroupBox
        Me.txtQualifier = New System.Windows.Forms.TextBox
        Me.chkHasTextQualifier = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lvEmails = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.grpAddressField = New System.Windows.Forms.GroupBox
        Me.lstColumns = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.imageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton
        Me.GroupBox1.SuspendLayout()
        Me.grpDelimiters.SuspendLayout()
        Me.grpTextQualifiers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpAddressField.SuspendLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFirstRowHasFieldNames)
        Me.GroupBox1.Controls.Add(Me.chk1stRowHasNames)
        Me.GroupBox1.Controls.Add(Me.lstFileType)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 107)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Email Address File Type"
        '
        'lblFirstRowHasFieldNames
        '
        Me.lblFirstRowHasFieldNames.AutoSize = True
        Me.lblFirstRowHasFieldNames.Enabled = False
        Me.lblFirstRowHasFieldNames.ForeColor = System.Drawing.Color.Black
        Me.lblFirstRowHasFieldNames.Location = New System.Drawing.Point(39, 77)
        Me.lblFirstRowHasFieldNames.Name = "lblFirstRowHasFieldNames"
        Me.lblFirstRowHasFieldNames.Size = New System.Drawing.Size(200, 13)
        Me.lblFirstRowHasFieldNames.TabIndex = 2
        Me.lblFirstRowHasFieldNames.Text = "First row in the file contains field names."
        '
        'chk1stRowHasNames
        '
        Me.chk1stRowHasNames.AutoSize = True
        Me.chk1stRowHasNames.Enabled = False
        Me.chk1stRowHasNames.Location = New System.Drawing.Point(18, 77)
        Me.chk1stRowHasNames.Name = "chk1stRowHasNames"
        Me.chk1stRowHasNames.Size = New System.Drawing.Size(15, 14)
        Me.chk1stRowHasNames.TabIndex = 1
        Me.chk1stRowHasNames.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk1stRowHasNames.UseVisualStyleBackColor = True
        '
        'lstFileType
        '
        Me.lstFileType.FormattingEnabled = True
        Me.lstFileType.Items.AddRange(New Object() {"One Email Address Per Line", "Delimited", "Text File", "Mail List Format"})
        Me.lstFileType.Location = New System.Drawing.Point(18, 19)
        Me.lstFileType.Name = "lstFileType"
        Me.lstFileType.Size = New System.Drawing.Size(371, 52)
        Me.lstFileType.TabIndex = 0
        '
        'grpDelimiters
        '
        Me.grpDelimiters.Controls.Add(Me.txtOtherDelimiter)
        Me.grpDelimiters.Controls.Add(Me.optOther)
        Me.grpDelimiters.Controls.Add(Me.optComma)
        Me.grpDelimiters.Controls.Add(Me.optSemicolon)
        Me.grpDelimiters.Controls.Add(Me.optTab)
        Me.grpDelimiters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDelimiters.Location = New System.Drawing.Point(12, 125)
        Me.grpDelimiters.Name = "grpDelimiters"
        Me.grpDelimiters.Size = New System.Drawing.Size(411, 47)
        Me.grpDelimiters.TabIndex = 1
        Me.grpDelimiters.TabStop = False
        Me.grpDelimiters.Text = "Record Delimiters"
        '
        'txtOtherDelimiter
        '
        Me.txtOtherDelimiter.Location = New System.Drawing.Point(291, 16)
        Me.txtOtherDelimiter.Name = "txtOtherDelimiter"
        Me.txtOtherDelimiter.Size = New System.Drawing.Size(39, 20)
        Me.txtOtherDelimiter.TabIndex = 4
        '
        'optOther
        '
        Me.optOther.AutoSize = True
        Me.optOther.ForeColor = System.Drawing.Color.Black
        Me.optOther.Location = New System.Drawing.Point(234, 19)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(53, 17)
        Me.optOther.TabIndex = 3
        Me.optOther.Text = "Other"
        Me.optOther.UseVisualStyleBackColor = True
        '
        'optComma
        '
        Me.optComma.AutoSize = True
        Me.optComma.Checked = True
        Me.optComma.ForeColor = System.Drawing.Color.Black
        Me.optComma.Location = New System.Drawing.Point(161, 19)
        Me.optComma.Name = "optComma"
        Me.optComma.Size = New System.Drawing.Size(60, 17)
        Me.optComma.TabIndex = 2
        Me.optComma.TabStop = True
        Me.optComma.Text = "Comma"
        Me.optComma.UseVisualStyleBackColor = True
        '
        'optSemicolon
        '
        Me.optSemicolon.AutoSize = True
        Me.optSemicolon.ForeColor = System.Drawing.Color.Black
        Me.optSemicolon.Location = New System.Drawing.Point(74, 19)
        Me.optSemicolon.Name = "optSemicolon"
        Me.optSemicolon.Size = New System.Drawing.Size(72, 17)
        Me.optSemicolon.TabIndex = 1
        Me.optSemicolon.TabStop = True
        Me.optSemicolon.Text = "Semicolon"
        Me.optSemicolon.UseVisualStyleBackColor = True
        '
        'optTab
        '
        Me.optTab.AutoSize = True
        Me.optTab.ForeColor = System.Drawing.Color.Black
        Me.optTab.Location = New System.Drawing.Point(17, 19)
        Me.optTab.Name = "optTab"
        Me.optTab.Size = New System.Drawing.Size(43, 17)
        Me.optTab.TabIndex = 0
        Me.optTab.Text = "Tab"
        Me.optTab.UseVisualStyleBackColor = True
        '
        'grpTextQualifiers
        '
        Me.grpTextQualifiers.Controls.Add(Me.txtQualifier)
        Me.grpTextQualifiers.Controls.Add(Me.chkHasTextQualifier)
        Me.grpTextQualifiers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTextQualifiers.Location = New System.Drawing.Point(12, 178)
        Me.grpTextQualifiers.Name = "grpTextQualifiers"
        Me.grpTextQualifiers.Size = New System.Drawing.Size(411, 51)
        Me.grpTextQualifiers.TabIndex = 2
        Me.grpTextQualifiers.TabStop = False
        Me.grpTextQualifiers.Text = "Text Qualifier"
        '
        'txtQualifier
        '
        Me.txtQualifier.Location = New System.Drawing.Point(133, 19)
        Me.txtQualifier.Name = "txtQualifier"
        Me.txtQualifier.Size = New System.Drawing.Size(33, 20)
        Me.txtQualifier.TabIndex = 5
        Me.txtQualifier.Text = """"
        '
        'chkHasTextQualifier
        '
        Me.chkHasTextQualifier.AutoSize = True
        Me.chkHasTextQualifier.ForeColor = System.Drawing.Color.Black
        Me.chkHasTextQualifier.Location = New System.Drawing.Point(20, 22)
        Me.chkHasTextQualifier.Name = "chkHasTextQualifier"
        Me.chkHasTextQualifier.Size = New System.Drawing.Size(112, 17)
        Me.chkHasTextQualifier.TabIndex = 2
        Me.chkHasTextQualifier.Text = "Has text qualifier:"
        Me.chkHasTextQualifier.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvEmails)
        Me.Panel1.Location = New System.Drawing.Point(13, 292)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(412, 123)
        Me.Panel1.TabIndex = 6
        Me.Panel1.Tag = "69"
        '
        'lvEmails
        '
        Me.lvEmails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvEmails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvEmails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvEmails.FullRowSelect = True
        Me.lvEmails.GridLines = True
        Me.lvEmails.Location = New System.Drawing.Point(0, 0)
        Me.lvEmails.MultiSelect = False
        Me.lvEmails.Name = "lvEmails"
        Me.lvEmails.Size = New System.Drawing.Size(412, 123)
        Me.lvEmails.TabIndex = 5
        Me.lvEmails.Tag = "69"
        Me.lvEmails.UseCompatibleStateImageBehavior = False
        Me.lvEmails.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Email Address"
        Me.ColumnHeader1.Width = 373
        '
        'grpAddressField
        '
        Me.grpAddressField.Controls.Add(Me.lstColumns)
        Me.grpAddressField.Controls.Add(Me.Label1)
        Me.grpAddressField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpAddressField.Location = New System.Drawing.Point(13, 233)
        Me.grpAddressField.Name = "grpAddressField"
        Me.grpAddressField.Size = New System.Drawing.Size(411, 51)
        Me.grpAddressField.TabIndex = 8
        Me.grpAddressField.TabStop = False
        Me.grpAddressField.Text = "Email Address Field"
        '
        'lstColumns
        '
        Me.lstColumns.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(264, 19)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(124, 21)
        Me.lstColumns.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select the column that has the address to verify:"
        '
        'imageCollection2
        '
        Me.imageCollection2.ImageStream = CType(resources.GetObject("imageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'cmdCancel
        '
        Me.cmdCancel.ImageIndex = 0
        Me.cmdCancel.ImageList = Me.imageCollection2
        Me.cmdCancel.Location = New System.Drawing.Point(234, 421)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 30)
        Me.cmdCancel.TabIndex = 133
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdImport
        '
        Me.cmdImport.ImageIndex = 3
        Me.cmdImport.ImageList = Me.imageCollection2
        Me.cmdImport.Location = New System.Drawing.Point(321, 421)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(91, 30)
        Me.cmdImport.TabIndex = 132
        Me.cmdImport.Text = "Load List"
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.grpAddressField)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpTextQualifiers)
        Me.Controls.Add(Me.grpDelimiters)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Load Email Address File"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDelimiters.ResumeLayout(False)
        Me.grpDelimiters.PerformLayout()
        Me.grpTextQualifiers.ResumeLayout(False)
        Me.grpTextQualifiers.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpAddressField.ResumeLayout(False)
        Me.grpAddressField.PerformLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDelimiters As System.Windows.Forms.GroupBox
    Friend WithEvents grpTextQualifiers As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstFileType As System.Windows.Forms.CheckedListBox
    Friend WithEvents lvEmails As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents optTab As System.Windows.Forms.RadioButton
    Friend WithEvents optSemicolon As System.Windows.Forms.RadioButton
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents optComma As System.Windows.Forms.RadioButton
    Friend WithEvents chk1stRowHasNames As System.Windows.Forms.CheckBox
    Friend WithEvents txtOtherDelimiter As System.Windows.Forms.TextBox
    Friend WithEvents chkHasTextQualifier As System.Windows.Forms.CheckBox
    Friend WithEvents txtQualifier As System.Windows.Forms.TextBox
    Friend WithEvents lblFirstRowHasFieldNames As System.Windows.Forms.Label
    Friend WithEvents grpAddressField As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstColumns As System.Windows.Forms.ComboBox
    Private WithEvents imageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdImport As DevExpress.XtraEditors.SimpleButton
End Class
