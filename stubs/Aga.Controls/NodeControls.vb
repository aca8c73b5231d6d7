' Stands in for the TreeViewAdv control library (Aga.Controls): written from HardMon's Form1
' calls, not recalled from the original.

Namespace NodeControls
    ''' <summary>
    ''' Paints one value of each row in its ParentColumn, after LeftMargin.
    ''' </summary>
    Public MustInherit Class NodeControl
        Public Property ParentColumn As TreeColumn
        Public Property LeftMargin As Integer
        ''' <summary>
        ''' The name of the model node's property to show.
        ''' </summary>
        Public Property DataPropertyName As String

        Protected Overridable Function GetValue(node As TreeNodeAdv) As Object
            Dim prop = node.Tag.GetType().GetProperty(DataPropertyName)
            Return If(prop Is Nothing, Nothing, prop.GetValue(node.Tag))
        End Function

        ''' <summary>
        ''' Paints the value from the left of bounds and returns the width used.
        ''' </summary>
        Friend MustOverride Function Draw(g As Graphics, node As TreeNodeAdv, bounds As Rectangle, tree As TreeViewAdv) As Integer
    End Class

    Public Class NodeIcon
        Inherits NodeControl

        Private Const Size As Integer = 16

        ''' <summary>
        ''' When handled, the handler's Value is shown instead of the DataPropertyName property.
        ''' </summary>
        Public Event ValueNeeded As EventHandler(Of NodeControlValueEventArgs)

        Protected Overrides Function GetValue(node As TreeNodeAdv) As Object
            If ValueNeededEvent Is Nothing Then Return MyBase.GetValue(node)
            Dim e As New NodeControlValueEventArgs(node)
            RaiseEvent ValueNeeded(Me, e)
            Return e.Value
        End Function

        Friend Overrides Function Draw(g As Graphics, node As TreeNodeAdv, bounds As Rectangle, tree As TreeViewAdv) As Integer
            Dim image = TryCast(GetValue(node), Image)
            If image IsNot Nothing Then
                g.DrawImage(image, bounds.Left, bounds.Top + (bounds.Height - Size) \ 2, Size, Size)
            End If
            Return Size
        End Function
    End Class

    Public Class NodeTextBox
        Inherits NodeControl

        Private Shared ReadOnly textFormat As New StringFormat(StringFormatFlags.NoWrap) With {
            .LineAlignment = StringAlignment.Center,
            .Trimming = StringTrimming.EllipsisCharacter
        }

        ''' <summary>
        ''' The cell font; the tree's font while Nothing.
        ''' </summary>
        Public Property Font As Font
        Public Property EditEnabled As Boolean

        Friend Overrides Function Draw(g As Graphics, node As TreeNodeAdv, bounds As Rectangle, tree As TreeViewAdv) As Integer
            Using brush As New SolidBrush(tree.ForeColor)
                g.DrawString(Convert.ToString(GetValue(node)), If(Font, tree.Font), brush, bounds, textFormat)
            End Using
            Return bounds.Width
        End Function
    End Class
End Namespace
