''' <summary>
''' The tree's property dialog: frmLVProperty for the selected tree node, whose Name is the BMLs key.
''' </summary>
Public Class frmTVProperty
    Inherits frmLVProperty

    Protected Overrides Function GetKey(ByVal f As Form1) As String
        Return f.TreeView1.SelectedNode.Name
    End Function
End Class
