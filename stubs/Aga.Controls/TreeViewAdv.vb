' Stands in for the TreeViewAdv control library (Aga.Controls): written from HardMon's Form1
' calls, not recalled from the original.

<Flags>
Public Enum GridLineStyle
    None = 0
    Horizontal = 1
    Vertical = 2
    HorizontalAndVertical = Horizontal Or Vertical
End Enum

Public Class TreeColumn
    Public Sub New(header As String, width As Integer)
        Me.Header = header
        Me.Width = width
    End Sub

    Public Property Header As String
    Public Property Width As Integer
End Class

''' <summary>
''' Paints its Model as rows under a column header: children indented under an expanded parent,
''' a +/- box that a click toggles, grid lines, and a vertical scroll bar when the rows overflow.
''' </summary>
Public Class TreeViewAdv
    Inherits Control

    Private Const Indent As Integer = 16
    Private Const BoxSize As Integer = 9

    Private ReadOnly scroll As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
    Private _model As TreeModel
    Private _root As TreeNodeAdv
    Private firstRow As Integer

    Private Shared ReadOnly headerFormat As New StringFormat(StringFormatFlags.NoWrap) With {
        .LineAlignment = StringAlignment.Center,
        .Trimming = StringTrimming.EllipsisCharacter
    }

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Controls.Add(scroll)
        AddHandler scroll.ValueChanged, Sub() Invalidate()
    End Sub

    Public ReadOnly Property Columns As New List(Of TreeColumn)
    Public ReadOnly Property NodeControls As New List(Of NodeControl)
    Public Property GridLineStyle As GridLineStyle
    Public Property LineColor As Color = SystemColors.ControlDark
    ''' <summary>
    ''' Rows are as high as the tallest NodeTextBox font when True.
    ''' </summary>
    Public Property AutoRowHeight As Boolean
    ''' <summary>
    ''' UseColumns, FullRowSelect, SelectedNode, DefaultToolTipProvider, DragDropMarkColor and
    ''' BorderStyle are only stored and never read here. The header is always painted and no row is
    ''' highlighted, unlike TreeViewAdv, which shows the header only with UseColumns and highlights
    ''' the selected node.
    ''' </summary>
    Public Property UseColumns As Boolean
    Public Property FullRowSelect As Boolean
    Public Property SelectedNode As TreeNodeAdv
    Public Property DefaultToolTipProvider As Object
    Public Property DragDropMarkColor As Color
    Public Property BorderStyle As BorderStyle

    Public Property Model As TreeModel
        Get
            Return _model
        End Get
        Set(value As TreeModel)
            _model = value
            _root = If(value Is Nothing, Nothing, New TreeNodeAdv(Nothing, value.Nodes))
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The hidden row whose Children are the rows of the model's top nodes.
    ''' </summary>
    Public ReadOnly Property Root As TreeNodeAdv
        Get
            Return _root
        End Get
    End Property

    Private ReadOnly Property HeaderHeight As Integer
        Get
            Return Font.Height + 6
        End Get
    End Property

    Private ReadOnly Property RowHeight As Integer
        Get
            Dim height = 16
            If AutoRowHeight Then
                For Each textBox In NodeControls.OfType(Of NodeTextBox)()
                    height = Math.Max(height, If(textBox.Font, Font).Height)
                Next
            End If
            Return height + 4
        End Get
    End Property

    ''' <summary>
    ''' The rows shown from the top, each with its depth.
    ''' </summary>
    Private Function VisibleRows() As List(Of (Row As TreeNodeAdv, Level As Integer))
        Dim rows As New List(Of (Row As TreeNodeAdv, Level As Integer))
        If _root IsNot Nothing Then AddRows(_root, 0, rows)
        Return rows
    End Function

    Private Sub AddRows(parent As TreeNodeAdv, level As Integer, rows As List(Of (Row As TreeNodeAdv, Level As Integer)))
        For Each child In parent.Children
            rows.Add((child, level))
            If child.IsExpanded Then AddRows(child, level + 1, rows)
        Next
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g = e.Graphics
        g.Clear(BackColor)
        Dim rows = VisibleRows()
        Dim rowH = RowHeight
        Dim top = HeaderHeight
        Dim fit = Math.Max(1, (ClientSize.Height - top) \ rowH)
        scroll.Maximum = Math.Max(0, rows.Count - 1)
        scroll.LargeChange = fit
        scroll.Visible = rows.Count > fit
        firstRow = If(scroll.Visible, Math.Min(scroll.Value, rows.Count - fit), 0)
        Dim shown = Math.Min(rows.Count - firstRow, fit + 1)
        Dim columnsWidth = Columns.Sum(Function(c) c.Width)

        Using linePen As New Pen(LineColor), textBrush As New SolidBrush(ForeColor)
            For i = 0 To shown - 1
                Dim y = top + i * rowH
                DrawRow(g, rows(firstRow + i).Row, rows(firstRow + i).Level, y, rowH, linePen)
                If GridLineStyle.HasFlag(GridLineStyle.Horizontal) Then g.DrawLine(linePen, 0, y + rowH - 1, columnsWidth - 1, y + rowH - 1)
            Next

            g.FillRectangle(SystemBrushes.Control, 0, 0, ClientSize.Width, top)
            Dim x = 0
            For Each column In Columns
                x += column.Width
                If GridLineStyle.HasFlag(GridLineStyle.Vertical) Then g.DrawLine(linePen, x - 1, top, x - 1, top + shown * rowH - 1)
                g.DrawLine(SystemPens.ControlDark, x - 1, 0, x - 1, top - 1)
                g.DrawString(column.Header, Font, textBrush, New Rectangle(x - column.Width + 4, 0, column.Width - 8, top), headerFormat)
            Next
            g.DrawLine(SystemPens.ControlDark, 0, top - 1, ClientSize.Width, top - 1)
        End Using
    End Sub

    Private Sub DrawRow(g As Graphics, row As TreeNodeAdv, level As Integer, y As Integer, rowH As Integer, linePen As Pen)
        Dim left = 0
        For Each column In Columns
            g.SetClip(New Rectangle(left, y, column.Width, rowH))
            Dim x = left
            If column Is Columns(0) Then
                x += level * Indent
                If row.Children.Count > 0 Then
                    Dim box As New Rectangle(x + (Indent - BoxSize) \ 2, y + (rowH - BoxSize) \ 2, BoxSize - 1, BoxSize - 1)
                    g.DrawRectangle(linePen, box)
                    Dim middle = box.Top + box.Height \ 2
                    g.DrawLine(Pens.Black, box.Left + 2, middle, box.Right - 2, middle)
                    If Not row.IsExpanded Then g.DrawLine(Pens.Black, box.Left + box.Width \ 2, box.Top + 2, box.Left + box.Width \ 2, box.Bottom - 2)
                End If
                x += Indent
            End If
            For Each nodeControl In NodeControls
                If nodeControl.ParentColumn Is column Then
                    x += nodeControl.LeftMargin
                    x += nodeControl.Draw(g, row, New Rectangle(x, y, left + column.Width - x, rowH), Me)
                End If
            Next
            g.ResetClip()
            left += column.Width
        Next
    End Sub

    ''' <summary>
    ''' A press on a row's +/- box opens or closes it.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' A press here only toggles the box and never sets SelectedNode, unlike TreeViewAdv, which
        ' selects the pressed row.
        MyBase.OnMouseDown(e)
        If e.Y < HeaderHeight Then Return
        Dim rows = VisibleRows()
        Dim index = firstRow + (e.Y - HeaderHeight) \ RowHeight
        If index >= rows.Count Then Return
        Dim boxLeft = rows(index).Level * Indent
        If e.X >= boxLeft AndAlso e.X < boxLeft + Indent AndAlso rows(index).Row.Children.Count > 0 Then
            rows(index).Row.IsExpanded = Not rows(index).Row.IsExpanded
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If scroll.Visible Then
            scroll.Value = Math.Max(0, Math.Min(scroll.Maximum - scroll.LargeChange + 1, scroll.Value - e.Delta \ 40))
        End If
    End Sub
End Class
