''' <summary>
''' Common list members: item text by position, item count, selection, adding, removing and
''' clearing items.
''' </summary>
Public Interface IVB6List
    Default Property List(index As Integer) As String
    ReadOnly Property ListCount As Integer
    Property ListIndex As Integer
    Property Selected(index As Integer) As Boolean
    ReadOnly Property SelCount As Integer

    Sub AddItem(item As String, Optional index As Integer = -1)
    Sub RemoveItem(index As Integer)
    Sub Clear()
End Interface
