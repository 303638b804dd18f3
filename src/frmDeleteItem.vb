''' <summary>
''' Asks before the selected entries are deleted: only Yes deletes.
''' </summary>
Public Class frmDeleteItem
End Class
