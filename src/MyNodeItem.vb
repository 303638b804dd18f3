''' <summary>
''' Wraps one NodeItemType given at construction; ItemType exposes it as Object and converts
''' assigned values back to NodeItemType.
''' </summary>
Public Class MyNodeItem
    Private it As NodeItemType

    Public Sub New(ByVal type As NodeItemType)
        Me.it = type
    End Sub
    Public Property ItemType() As Object
        Get
            Return Me.it
        End Get
        Set(ByVal value As Object)
            Me.it = value
        End Set
    End Property

End Class
