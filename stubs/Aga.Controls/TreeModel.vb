' Stands in for the TreeViewAdv control library (Aga.Controls): written from HardMon's Form1
' calls, not recalled from the original.

''' <summary>
''' The data a TreeViewAdv shows: its top nodes.
''' </summary>
Public Class TreeModel
    Public ReadOnly Property Nodes As New List(Of Node)
End Class

''' <summary>
''' A model node. Node controls read the properties of a subclass by name.
''' </summary>
Public Class Node
    Public Property Tag As Object
    Public ReadOnly Property Nodes As New List(Of Node)
End Class

''' <summary>
''' The tree's row for a model node. Children follow the node's collection each time they are
''' read, so nodes added to or cleared from the model show at once.
''' </summary>
Public Class TreeNodeAdv
    Private ReadOnly source As List(Of Node)
    Private rows As New List(Of TreeNodeAdv)

    Friend Sub New(tag As Node, source As List(Of Node))
        Me.Tag = tag
        Me.source = source
    End Sub

    ''' <summary>
    ''' The model Node of this row.
    ''' </summary>
    Public ReadOnly Property Tag As Object
    Friend Property IsExpanded As Boolean

    Public ReadOnly Property Children As List(Of TreeNodeAdv)
        Get
            Dim current As New List(Of TreeNodeAdv)
            For Each item In source
                Dim row = rows.Find(Function(r) r.Tag Is item)
                current.Add(If(row, New TreeNodeAdv(item, item.Nodes)))
            Next
            rows = current
            Return current
        End Get
    End Property

    Public Sub Expand()
        IsExpanded = True
    End Sub
End Class

Public Class NodeControlValueEventArgs
    Inherits EventArgs

    Friend Sub New(node As TreeNodeAdv)
        Me.Node = node
    End Sub

    Public ReadOnly Property Node As TreeNodeAdv
    Public Property Value As Object
End Class
