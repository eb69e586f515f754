''' <summary>
''' Adapts a checked list box to the IVB6List interface, so callers reach items by index and treat
''' the check mark as an item's Selected state. Reads with an index outside 0 to ListCount-1 return
''' an empty string or False, and writes or removals with such an index are ignored. ListIndex
''' tracks the highlighted row, which is separate from the check marks.
''' </summary>
Public Class VB6CheckListBox
    Inherits CheckedListBox
    Implements IVB6List

    Public Sub New()
        ' A single click toggles the check box, so a click changes Selected and SelCount at once.
        MyBase.CheckOnClick = True
    End Sub

    Default Public Property List(ByVal index As Integer) As String Implements IVB6List.List
        Get
            ' With 3 items, index 3 or -1 yields "" instead of throwing.
            If (index < 0 OrElse index >= Me.Items.Count) Then Return ""
            ' Convert.ToString turns non-string items into text.
            Return Convert.ToString(Me.Items(index))
        End Get
        Set(ByVal value As String)
            If (index < 0 OrElse index >= Me.Items.Count) Then Return
            Me.Items(index) = value
        End Set
    End Property

    Public ReadOnly Property ListCount As Integer Implements IVB6List.ListCount
        Get
            Return Me.Items.Count
        End Get
    End Property

    Public Property ListIndex As Integer Implements IVB6List.ListIndex
        Get
            ' Reports the highlighted row, or -1 when there is none, regardless of which items are
            ' checked.
            Return Me.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            Me.SelectedIndex = value
        End Set
    End Property

    Public Property Selected(ByVal index As Integer) As Boolean Implements IVB6List.Selected
        Get
            If (index < 0 OrElse index >= Me.Items.Count) Then Return False
            Return Me.GetItemChecked(index)
        End Get
        Set(ByVal value As Boolean)
            If (index < 0 OrElse index >= Me.Items.Count) Then Return
            Me.SetItemChecked(index, value)
        End Set
    End Property

    Public ReadOnly Property SelCount As Integer Implements IVB6List.SelCount
        Get
            ' Counts checked items, not highlighted ones.
            Return Me.CheckedItems.Count
        End Get
    End Property

    Public Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1) Implements IVB6List.AddItem
        ' With 3 items, an index of -1 (the default) or 5 appends at position 3, while index 1
        ' inserts before the old item 1.
        If (index < 0 OrElse index >= Me.Items.Count) Then
            Me.Items.Add(item)
        Else
            Me.Items.Insert(index, item)
        End If
    End Sub

    Public Sub RemoveItem(ByVal index As Integer) Implements IVB6List.RemoveItem
        If (index < 0 OrElse index >= Me.Items.Count) Then Return
        Me.Items.RemoveAt(index)
    End Sub

    Public Sub Clear() Implements IVB6List.Clear
        Me.Items.Clear()
    End Sub

End Class
