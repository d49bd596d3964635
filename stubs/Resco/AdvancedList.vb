' Stand-in for the Resco.Controls library (working Windows Forms controls): the AdvancedList, its rows and events.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Resco.Controls

    Public Class Row
        Private m_Values As Object()
        Private m_Selected As Boolean
        Friend Owner As AdvancedList

        Public Sub New(ByVal templateIndex As Integer, ByVal selectedTemplateIndex As Integer, ByVal cellCount As Integer)
            Me.TemplateIndex = templateIndex
            Me.SelectedTemplateIndex = selectedTemplateIndex
            ReDim m_Values(Math.Max(cellCount, 0) - 1)
        End Sub

        Public Sub New(ByVal templateIndex As Integer, ByVal selectedTemplateIndex As Integer, ByVal values As String())
            Me.New(templateIndex, selectedTemplateIndex, values.Length)
            values.CopyTo(m_Values, 0)
        End Sub

        Public Property TemplateIndex As Integer
        Public Property SelectedTemplateIndex As Integer

        Default Public Property Item(ByVal index As Integer) As Object
            Get
                If index < 0 OrElse index >= m_Values.Length Then Return Nothing
                Return m_Values(index)
            End Get
            Set(ByVal value As Object)
                If index >= m_Values.Length Then ReDim Preserve m_Values(index)
                m_Values(index) = value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return m_Selected
            End Get
            Set(ByVal value As Boolean)
                m_Selected = value
                If Owner IsNot Nothing Then Owner.RowSelected(Me)
            End Set
        End Property

        Public ReadOnly Property CurrentTemplateIndex As Integer
            Get
                Return If(m_Selected, SelectedTemplateIndex, TemplateIndex)
            End Get
        End Property

        ''' <summary>The template the row is drawn with now, from its list.</summary>
        Public ReadOnly Property Template As RowTemplate
            Get
                If Owner Is Nothing Then Return Nothing
                Return Owner.TemplateAt(CurrentTemplateIndex)
            End Get
        End Property
    End Class

    Public Class HeaderRow
        Inherits Row

        Public Sub New(ByVal templateIndex As Integer, ByVal values As String())
            MyBase.New(templateIndex, templateIndex, values)
        End Sub
    End Class

    Public Class RowCollection
        Inherits Collection(Of Row)
        Private ReadOnly m_Owner As AdvancedList

        Friend Sub New(ByVal owner As AdvancedList)
            m_Owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Row)
            MyBase.InsertItem(index, item)
            item.Owner = m_Owner
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Row)
            Me(index).Owner = Nothing
            MyBase.SetItem(index, item)
            item.Owner = m_Owner
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each r As Row In Me
                r.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_Owner.Changed()
        End Sub
    End Class

    Public Class RowEventArgs
        Inherits EventArgs
        Private ReadOnly m_Row As Row
        Private ReadOnly m_Index As Integer

        Public Sub New(ByVal row As Row, ByVal rowIndex As Integer)
            m_Row = row
            m_Index = rowIndex
        End Sub

        Public ReadOnly Property DataRow As Row
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                Return m_Index
            End Get
        End Property
    End Class

    Public Class CellEventArgs
        Inherits RowEventArgs
        Private ReadOnly m_Cell As Integer

        Public Sub New(ByVal row As Row, ByVal rowIndex As Integer, ByVal cellIndex As Integer)
            MyBase.New(row, rowIndex)
            m_Cell = cellIndex
        End Sub

        ' -1 when the click hit no cell of the row.
        Public ReadOnly Property CellIndex As Integer
            Get
                Return m_Cell
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A list that draws each data row with its row template (template Height plus a one-pixel
    ''' grid line per row), an optional header row, and scrolls when the rows exceed its height.
    ''' A left-button mouse up on a row raises CellClick.
    ''' </summary>
    Public Class AdvancedList
        Inherits Control

        Public Event CellClick(ByVal sender As Object, ByVal e As CellEventArgs)

        Private ReadOnly m_Templates As TemplateCollection
        Private ReadOnly m_Rows As RowCollection
        Private ReadOnly m_Bar As New VScrollBar
        Private m_Header As New HeaderRow(0, New String() {})
        Private m_ShowHeader As Boolean
        Private m_Scrolling As Boolean

        Public Property Border As Boolean = True
        Public Property GridColor As Color = Color.Empty
        Public Property SelectionMode As SelectionMode = SelectionMode.FullRowSelect

        Public Sub New()
            m_Templates = New TemplateCollection(Me)
            m_Rows = New RowCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            m_Bar.Dock = DockStyle.Right
            m_Bar.Visible = False
            AddHandler m_Bar.ValueChanged, Sub(s, e) Invalidate()
            Controls.Add(m_Bar)
        End Sub

        Public ReadOnly Property Templates As TemplateCollection
            Get
                Return m_Templates
            End Get
        End Property

        Public ReadOnly Property DataRows As RowCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public Property HeaderRow As HeaderRow
            Get
                Return m_Header
            End Get
            Set(ByVal value As HeaderRow)
                m_Header = value
                Changed()
            End Set
        End Property

        Public Property ShowHeader As Boolean
            Get
                Return m_ShowHeader
            End Get
            Set(ByVal value As Boolean)
                m_ShowHeader = value
                Changed()
            End Set
        End Property

        Public Property ScrollbarWidth As Integer
            Get
                Return m_Bar.Width
            End Get
            Set(ByVal value As Integer)
                m_Bar.Width = value
            End Set
        End Property

        Friend Function TemplateAt(ByVal index As Integer) As RowTemplate
            If index < 0 OrElse index >= m_Templates.Count Then Return Nothing
            Return m_Templates(index)
        End Function

        Private Function RowHeight(ByVal r As Row) As Integer
            Dim t As RowTemplate = TemplateAt(r.CurrentTemplateIndex)
            Return If(t Is Nothing, 0, t.Height + 1)
        End Function

        Private Function HeaderHeight() As Integer
            If Not m_ShowHeader OrElse m_Header Is Nothing Then Return 0
            Return RowHeight(m_Header)
        End Function

        Private Function ScrollOffset() As Integer
            Return If(m_Scrolling, m_Bar.Value, 0)
        End Function

        Private Function RowsWidth() As Integer
            Return ClientSize.Width - If(m_Scrolling, m_Bar.Width, 0)
        End Function

        ' Called whenever rows, templates or the header change: sets up the scroll bar and repaints.
        Friend Sub Changed()
            Dim total As Integer = 0
            For Each r As Row In m_Rows
                total += RowHeight(r)
            Next
            Dim visible As Integer = ClientSize.Height - HeaderHeight()
            m_Scrolling = visible > 0 AndAlso total > visible
            If m_Scrolling Then
                Dim value As Integer = Math.Min(m_Bar.Value, total - visible)
                m_Bar.Value = 0
                m_Bar.Maximum = total - 1
                m_Bar.LargeChange = visible
                m_Bar.SmallChange = 16
                m_Bar.Value = value
            Else
                m_Bar.Value = 0
            End If
            m_Bar.Visible = m_Scrolling
            If Not IsDisposed Then Invalidate()
        End Sub

        Friend Sub RowSelected(ByVal row As Row)
            If row.Selected AndAlso SelectionMode <> SelectionMode.MultiExtended AndAlso SelectionMode <> SelectionMode.MultipleScatter Then
                For Each r As Row In m_Rows
                    If r IsNot row AndAlso r.Selected Then r.Selected = False
                Next
            End If
            Changed()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim width As Integer = RowsWidth()
            Dim y As Integer = HeaderHeight() - ScrollOffset()
            For Each r As Row In m_Rows
                Dim h As Integer = RowHeight(r)
                If y + h > 0 AndAlso y < ClientSize.Height Then PaintRow(g, r, y, width)
                y += h
            Next
            If HeaderHeight() > 0 Then PaintRow(g, m_Header, 0, width)
            If Border Then ControlPaint.DrawBorder(g, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintRow(ByVal g As Graphics, ByVal r As Row, ByVal y As Integer, ByVal width As Integer)
            Dim t As RowTemplate = TemplateAt(r.CurrentTemplateIndex)
            If t Is Nothing Then Return
            Dim rect As New Rectangle(0, y, width, t.Height)
            Dim fore As Color = If(t.ForeColor.IsEmpty, ForeColor, t.ForeColor)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(rect)
            Using b As New SolidBrush(If(t.BackColor.IsEmpty, SystemColors.Window, t.BackColor))
                g.FillRectangle(b, rect)
            End Using
            For i As Integer = 0 To t.CellTemplates.Count - 1
                Dim c As Cell = t.CellTemplates(i)
                Dim cr As Rectangle = c.GetBounds(width, y)
                If cr.Width > 0 AndAlso cr.Height > 0 Then c.Paint(g, cr, c(r, i), fore, Me)
            Next
            g.Restore(state)
            If Not GridColor.IsEmpty Then
                Using p As New Pen(GridColor)
                    g.DrawLine(p, 0, y + t.Height, width, y + t.Height)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If CanFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        ' Hit test: the row under the point (below the header), then the first cell of its
        ' template whose bounds hold the point.
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Left OrElse e.Y < HeaderHeight() OrElse e.X >= RowsWidth() Then Return
            Dim y As Integer = HeaderHeight() - ScrollOffset()
            For i As Integer = 0 To m_Rows.Count - 1
                Dim r As Row = m_Rows(i)
                Dim h As Integer = RowHeight(r)
                If e.Y >= y AndAlso e.Y < y + h Then
                    Dim t As RowTemplate = TemplateAt(r.CurrentTemplateIndex)
                    Dim cell As Integer = -1
                    For c As Integer = 0 To t.CellTemplates.Count - 1
                        If t.CellTemplates(c).GetBounds(RowsWidth(), y).Contains(e.X, e.Y) Then
                            cell = c
                            Exit For
                        End If
                    Next
                    Dim multi As Boolean = SelectionMode = SelectionMode.MultiExtended OrElse SelectionMode = SelectionMode.MultipleScatter
                    r.Selected = If(multi, Not r.Selected, True)
                    RaiseEvent CellClick(Me, New CellEventArgs(r, i, cell))
                    If Not IsDisposed Then Invalidate()
                    Return
                End If
                y += h
            Next
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not m_Scrolling Then Return
            Dim top As Integer = m_Bar.Maximum - m_Bar.LargeChange + 1
            m_Bar.Value = Math.Max(0, Math.Min(top, m_Bar.Value - e.Delta \ 120 * m_Bar.SmallChange * 2))
        End Sub
    End Class

End Namespace
