<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSite
    Inherits frmAddFolder

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmAddSite
        '
        Me.Name = "frmAddSite"
        Me.Text = "新規サイト追加"
        Me.ResumeLayout(False)

    End Sub
End Class
