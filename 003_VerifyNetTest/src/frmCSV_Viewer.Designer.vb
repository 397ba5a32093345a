<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCSV_Viewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCSV_Viewer))
        Me.CsvLogViewer1 = New Verify_Net_Test.CSVLogViewer
        Me.SuspendLayout()
        '
        'CsvLogViewer1
        '
        Me.CsvLogViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CsvLogViewer1.DocumentText = ""
        Me.CsvLogViewer1.Location = New System.Drawing.Point(0, 0)
        Me.CsvLogViewer1.Name = "CsvLogViewer1"
        Me.CsvLogViewer1.Size = New System.Drawing.Size(590, 411)
        Me.CsvLogViewer1.TabIndex = 0
        '
        'frmCSV_Viewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 411)
        Me.Controls.Add(Me.CsvLogViewer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCSV_Viewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Viewer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CsvLogViewer1 As Verify_Net_Test.CSVLogViewer
End Class
