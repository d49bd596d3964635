' Stand-in for the Resco.Controls library (working Windows Forms controls): row templates and cells.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Resco.Controls

    Public Class CellSource
        ' -1: the cell shows the row value at the cell's own position.
        Public Property ColumnIndex As Integer = -1
        Public Property ConstantData As String
    End Class

    Public MustInherit Class Cell
        Public Property Name As String
        Public Property Alignment As Alignment = Alignment.TopLeft
        Public Property AutoHeight As Boolean
        Public Property Border As BorderType = BorderType.None
        ' A width of -1 reaches to the right edge of the list.
        Public Property Bounds As Rectangle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Private m_Source As New CellSource

        Public ReadOnly Property CellSource As CellSource
            Get
                Return m_Source
            End Get
        End Property

        ''' <summary>The data this cell shows for a row, index being the cell's position.</summary>
        Default Public ReadOnly Property Item(ByVal row As Row, ByVal index As Integer) As Object
            Get
                If m_Source.ConstantData IsNot Nothing Then Return m_Source.ConstantData
                Return row(If(m_Source.ColumnIndex >= 0, m_Source.ColumnIndex, index))
            End Get
        End Property

        Friend Function Clone() As Cell
            Dim c As Cell = DirectCast(MemberwiseClone(), Cell)
            c.m_Source = New CellSource With {.ColumnIndex = m_Source.ColumnIndex, .ConstantData = m_Source.ConstantData}
            Return c
        End Function

        Friend Function GetBounds(ByVal width As Integer, ByVal top As Integer) As Rectangle
            Dim r As Rectangle = Bounds
            If r.Width < 0 Then r.Width = width - r.X
            r.Offset(0, top)
            Return r
        End Function

        Friend Sub Paint(ByVal g As Graphics, ByVal r As Rectangle, ByVal value As Object, ByVal fore As Color, ByVal list As AdvancedList)
            If Not BackColor.IsEmpty Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            DrawContent(g, r, value, If(ForeColor.IsEmpty, fore, ForeColor), list)
            Select Case Border
                Case BorderType.Box
                    g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width - 1, r.Height - 1)
                Case BorderType.Bottom
                    g.DrawLine(Pens.Gray, r.X, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                Case BorderType.Raised, BorderType.Raised3D
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised)
                Case BorderType.Sunken
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
            End Select
        End Sub

        Protected Friend MustOverride Sub DrawContent(ByVal g As Graphics, ByVal r As Rectangle, ByVal value As Object, ByVal fore As Color, ByVal list As AdvancedList)
    End Class

    Public Class TextCell
        Inherits Cell
        Public Property TextFont As Font

        Protected Friend Overrides Sub DrawContent(ByVal g As Graphics, ByVal r As Rectangle, ByVal value As Object, ByVal fore As Color, ByVal list As AdvancedList)
            Dim text As String = Convert.ToString(value)
            If text = "" Then Return
            Using sf As New StringFormat(StringFormatFlags.NoWrap), b As New SolidBrush(fore)
                sf.Alignment = CType(Alignment Mod 3, StringAlignment)
                sf.LineAlignment = CType(Alignment \ 3, StringAlignment)
                g.DrawString(text, If(TextFont, list.Font), b, r, sf)
            End Using
        End Sub
    End Class

    Public Class ImageCell
        Inherits Cell
        Public Property ImageList As ImageList
        Public Property AutoTransparent As Boolean

        ' The row value is the number of the image in ImageList.
        Protected Friend Overrides Sub DrawContent(ByVal g As Graphics, ByVal r As Rectangle, ByVal value As Object, ByVal fore As Color, ByVal list As AdvancedList)
            Dim index As Integer
            If ImageList Is Nothing OrElse value Is Nothing OrElse Not Integer.TryParse(value.ToString, index) Then Return
            If index >= 0 AndAlso index < ImageList.Images.Count Then ImageList.Draw(g, r.X, r.Y, r.Width, r.Height, index)
        End Sub
    End Class

    Public Class SeparatorCell
        Inherits Cell
        Public Property SeparatorType As SeparatorType = SeparatorType.Vertical

        ' The separator is its bounds filled, in its own back colour or else the list's grid colour.
        Protected Friend Overrides Sub DrawContent(ByVal g As Graphics, ByVal r As Rectangle, ByVal value As Object, ByVal fore As Color, ByVal list As AdvancedList)
            If Not BackColor.IsEmpty OrElse list.GridColor.IsEmpty Then Return
            Using b As New SolidBrush(list.GridColor)
                g.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    Public Class CellCollection
        Inherits Collection(Of Cell)
    End Class

    Public Class RowTemplate
        Public Property Name As String
        Public Property Height As Integer = 16
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Private m_Cells As New CellCollection

        Public ReadOnly Property CellTemplates As CellCollection
            Get
                Return m_Cells
            End Get
        End Property

        Public Function Clone() As RowTemplate
            Dim t As RowTemplate = DirectCast(MemberwiseClone(), RowTemplate)
            t.m_Cells = New CellCollection
            For Each c As Cell In m_Cells
                t.m_Cells.Add(c.Clone())
            Next
            Return t
        End Function
    End Class

    Public Class TemplateCollection
        Inherits Collection(Of RowTemplate)
        Private ReadOnly m_Owner As AdvancedList

        Friend Sub New(ByVal owner As AdvancedList)
            m_Owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RowTemplate)
            MyBase.InsertItem(index, item)
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As RowTemplate)
            MyBase.SetItem(index, item)
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            m_Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_Owner.Changed()
        End Sub
    End Class

End Namespace
