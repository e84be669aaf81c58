''' <summary>
''' Compares two TreeNodes by their Text, but only when both are direct children of the node given
''' to the constructor. Any other pair, or a sort type other than exactly "Ascending" or
''' "Descending", compares as equal. Descending just swaps the arguments to String.Compare.
''' </summary>
Public Class NodeSorter
    Implements IComparer

    Private _nodeToSort As TreeNode
    Private _sortType As String

    Public Sub New(ByVal node As TreeNode, ByVal sortType As String)
        _nodeToSort = node
        _sortType = sortType
    End Sub

    Public Function Compare(ByVal x As Object, _
                 ByVal y As Object) As Integer _
                 Implements IComparer.Compare

        Dim tx As TreeNode = CType(x, TreeNode)
        Dim ty As TreeNode = CType(y, TreeNode)

        If tx.Parent Is _nodeToSort And ty.Parent Is _nodeToSort Then
            If _sortType = "Ascending" Then
                Return String.Compare(tx.Text, ty.Text)
            ElseIf _sortType = "Descending" Then
                Return String.Compare(ty.Text, tx.Text)
            End If
        End If
        Return 0
    End Function
End Class
