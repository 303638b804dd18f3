<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetSite
    Inherits frmAddSite

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFolder = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.Text = "フォルダ"
        '
        'cmbFolder
        '
        Me.cmbFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFolder.Location = New System.Drawing.Point(60, 171)
        Me.cmbFolder.Name = "cmbFolder"
        Me.cmbFolder.Size = New System.Drawing.Size(200, 20)
        Me.cmbFolder.TabIndex = 5
        '
        'frmGetSite
        '
        Me.Controls.Add(Me.cmbFolder)
        Me.Controls.Add(Me.Label4)
        Me.Name = "frmGetSite"
        Me.Text = "サイト取得"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbFolder As System.Windows.Forms.ComboBox
End Class
