''' <summary>
''' Adapts a standard list box to IVB6List, where Selected and SelCount describe the list's own
''' highlight selection. Reads with an index outside 0 to ListCount-1 return an empty string or
''' False, and writes or removals with such an index do nothing.
''' </summary>
Public Class VB6ListBox
    Inherits ListBox
    Implements IVB6List

    Default Public Property List(ByVal index As Integer) As String Implements IVB6List.List
        Get
            If (index < 0 OrElse index >= Me.Items.Count) Then Return ""
            Return Convert.ToString(Me.Items(index))
        End Get
        Set(ByVal value As String)
            ' An out-of-range index leaves the items unchanged.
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
            ' Returns the selected row, or -1 when no row is selected.
            Return Me.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            Me.SelectedIndex = value
        End Set
    End Property

    Public Property Selected(ByVal index As Integer) As Boolean Implements IVB6List.Selected
        Get
            If (index < 0 OrElse index >= Me.Items.Count) Then Return False
            ' Reads the highlight state of one row.
            Return Me.GetSelected(index)
        End Get
        Set(ByVal value As Boolean)
            If (index < 0 OrElse index >= Me.Items.Count) Then Return
            Me.SetSelected(index, value)
        End Set
    End Property

    Public ReadOnly Property SelCount As Integer Implements IVB6List.SelCount
        Get
            ' Counts every selected row.
            Return Me.SelectedIndices.Count
        End Get
    End Property

    Public Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1) Implements IVB6List.AddItem
        ' A negative index or one past the end appends. For example, index 2 with 2 items adds the
        ' item at the end.
        If (index < 0 OrElse index >= Me.Items.Count) Then
            Me.Items.Add(item)
        Else
            Me.Items.Insert(index, item)
        End If
    End Sub

    Public Sub RemoveItem(ByVal index As Integer) Implements IVB6List.RemoveItem
        ' Removing an index that does not exist is silently ignored.
        If (index < 0 OrElse index >= Me.Items.Count) Then Return
        Me.Items.RemoveAt(index)
    End Sub

    Public Sub Clear() Implements IVB6List.Clear
        Me.Items.Clear()
    End Sub

End Class
