''' <summary>
''' Asks whether to save the edited bookmarks: Yes saves, No goes on without saving, Cancel (or the close box) stops.
''' </summary>
Public Class frmFinConfSave
End Class
