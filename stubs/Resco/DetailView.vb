' Stand-in for the Resco.Controls library (working Windows Forms controls): the DetailView and its items.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Resco.Controls

    Public Class ItemEventArgs
        Inherits EventArgs
        Private ReadOnly m_Item As Item

        Public Sub New(ByVal item As Item)
            m_Item = item
        End Sub

        Public ReadOnly Property Item As Item
            Get
                Return m_Item
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return m_Item.Name
            End Get
        End Property
    End Class

    ''' <summary>One line of a DetailView: a label drawn by the view and a real editor control.</summary>
    Public MustInherit Class Item
        Friend Owner As DetailView
        Friend ReadOnly Editor As Control
        Private m_Label As String
        Private m_Visible As Boolean = True

        Protected Sub New(ByVal editor As Control)
            Me.Editor = editor
            AddHandler editor.GotFocus, Sub(s, e) If Owner IsNot Nothing Then Owner.OnItemGotFocus(Me)
        End Sub

        Public Property Name As String
        Public Property LabelFont As Font
        Public Property LabelAlignment As HorizontalAlignment = HorizontalAlignment.Left
        Public Property LabelHeight As Integer
        Public Property Height As Integer = 16
        Public Property ItemBorder As ItemBorder = ItemBorder.Flat
        Public Property Style As RescoItemStyle = RescoItemStyle.LabelFront

        Public Property Label As String
            Get
                Return m_Label
            End Get
            Set(ByVal value As String)
                m_Label = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Public Property TextFont As Font
            Get
                Return Editor.Font
            End Get
            Set(ByVal value As Font)
                Editor.Font = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If Owner IsNot Nothing Then Owner.LayoutItems()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return Editor.Enabled
            End Get
            Set(ByVal value As Boolean)
                Editor.Enabled = value
            End Set
        End Property

        Public Overridable Property Text As String
            Get
                Return Editor.Text
            End Get
            Set(ByVal value As String)
                Editor.Text = value
            End Set
        End Property

        Public Overridable Property Value As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property

        Public Sub SetFocus()
            Editor.Focus()
        End Sub

        Protected Sub OnChanged()
            If Owner IsNot Nothing Then Owner.OnItemChanged(Me)
        End Sub
    End Class

    Public Class ItemTextBox
        Inherits Item

        Public Sub New()
            MyBase.New(New TextBox With {.AutoSize = False})
            AddHandler Editor.TextChanged, Sub(s, e) OnChanged()
        End Sub

        Public Property SelectionStart As Integer
            Get
                Return DirectCast(Editor, TextBox).SelectionStart
            End Get
            Set(ByVal value As Integer)
                DirectCast(Editor, TextBox).SelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return DirectCast(Editor, TextBox).SelectionLength
            End Get
            Set(ByVal value As Integer)
                DirectCast(Editor, TextBox).SelectionLength = value
            End Set
        End Property
    End Class

    Public Class ItemComboBox
        Inherits Item

        Public Sub New()
            MyBase.New(New ComboBox)
            AddHandler Combo.SelectedIndexChanged, Sub(s, e) OnChanged()
        End Sub

        Private ReadOnly Property Combo As ComboBox
            Get
                Return DirectCast(Editor, ComboBox)
            End Get
        End Property

        Public Property DropDownStyle As RescoComboBoxStyle
            Get
                Return If(Combo.DropDownStyle = ComboBoxStyle.DropDownList, RescoComboBoxStyle.DropDownList, RescoComboBoxStyle.DropDown)
            End Get
            Set(ByVal value As RescoComboBoxStyle)
                Combo.DropDownStyle = If(value = RescoComboBoxStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Sub Add(ByVal value As Object)
            Combo.Items.Add(value)
        End Sub

        Public Sub Clear()
            Combo.Items.Clear()
        End Sub

        Public ReadOnly Property Items As Object()
            Get
                Dim list(Combo.Items.Count - 1) As Object
                Combo.Items.CopyTo(list, 0)
                Return list
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return Combo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                Combo.SelectedIndex = value
            End Set
        End Property

        Public Overrides Property Value As Object
            Get
                Return Combo.SelectedItem
            End Get
            Set(ByVal value As Object)
                Combo.SelectedItem = value
            End Set
        End Property
    End Class

    Public Class ItemNumeric
        Inherits Item

        Public Sub New()
            MyBase.New(New NumericUpDown)
            AddHandler Numeric.ValueChanged, Sub(s, e) OnChanged()
        End Sub

        Private ReadOnly Property Numeric As NumericUpDown
            Get
                Return DirectCast(Editor, NumericUpDown)
            End Get
        End Property

        Public Property Minimum As Decimal
            Get
                Return Numeric.Minimum
            End Get
            Set(ByVal value As Decimal)
                Numeric.Minimum = value
            End Set
        End Property

        Public Property NumericValue As Decimal
            Get
                Return Numeric.Value
            End Get
            Set(ByVal value As Decimal)
                Numeric.Value = Math.Max(Numeric.Minimum, Math.Min(Numeric.Maximum, value))
            End Set
        End Property

        Public Overrides Property Value As Object
            Get
                Return NumericValue
            End Get
            Set(ByVal value As Object)
                NumericValue = Convert.ToDecimal(value)
            End Set
        End Property
    End Class

    Public Class ItemCollection
        Inherits Collection(Of Item)
        Private ReadOnly m_Owner As DetailView

        Friend Sub New(ByVal owner As DetailView)
            m_Owner = owner
        End Sub

        ''' <summary>The item with this name, Nothing when there is none.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Item
            Get
                For Each it As Item In Me
                    If it.Name = name Then Return it
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Item)
            MyBase.InsertItem(index, item)
            item.Owner = m_Owner
            m_Owner.Controls.Add(item.Editor)
            m_Owner.LayoutItems()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            m_Owner.Controls.Remove(Me(index).Editor)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_Owner.LayoutItems()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each it As Item In Me
                m_Owner.Controls.Remove(it.Editor)
                it.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_Owner.LayoutItems()
        End Sub
    End Class

    ''' <summary>
    ''' Visible items stacked from the top, each Height high: the label in the first LabelWidth
    ''' pixels, the editor to the right edge. ItemChanged follows an editor's value, ItemGotFocus
    ''' its focus.
    ''' </summary>
    Public Class DetailView
        Inherits Panel

        Public Event ItemChanged(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event ItemGotFocus(ByVal sender As Object, ByVal e As ItemEventArgs)

        Private ReadOnly m_Items As ItemCollection
        Private m_LabelWidth As Integer = 80

        Public Property SeparatorWidth As Integer = 2
        Public Property ScrollbarWidth As Integer = 13

        Public Sub New()
            m_Items = New ItemCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property Items As ItemCollection
            Get
                Return m_Items
            End Get
        End Property

        Public Property LabelWidth As Integer
            Get
                Return m_LabelWidth
            End Get
            Set(ByVal value As Integer)
                m_LabelWidth = value
                LayoutItems()
            End Set
        End Property

        Friend Sub OnItemChanged(ByVal item As Item)
            RaiseEvent ItemChanged(Me, New ItemEventArgs(item))
        End Sub

        Friend Sub OnItemGotFocus(ByVal item As Item)
            RaiseEvent ItemGotFocus(Me, New ItemEventArgs(item))
        End Sub

        Private Function EditorLeft() As Integer
            Return If(m_LabelWidth > 0, m_LabelWidth + SeparatorWidth, 0)
        End Function

        Friend Sub LayoutItems()
            Dim y As Integer = 0
            For Each it As Item In m_Items
                it.Editor.Visible = it.Visible
                If Not it.Visible Then Continue For
                Dim top As Integer = If(it.ItemBorder = ItemBorder.Top, 1, 0)
                If TypeOf it.Editor Is TextBox Then
                    DirectCast(it.Editor, TextBox).BorderStyle = If(it.ItemBorder = ItemBorder.Flat, BorderStyle.FixedSingle, BorderStyle.None)
                End If
                ' A combo box keeps the height its font gives it.
                it.Editor.SetBounds(EditorLeft(), y + top, Math.Max(1, ClientSize.Width - EditorLeft()), Math.Max(1, it.Height - top), If(TypeOf it.Editor Is ComboBox, BoundsSpecified.Location Or BoundsSpecified.Width, BoundsSpecified.All))
                y += it.Height
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutItems()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim y As Integer = 0
            Using b As New SolidBrush(ForeColor), p As New Pen(ForeColor), sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.LineAlignment = StringAlignment.Center
                For Each it As Item In m_Items
                    If Not it.Visible Then Continue For
                    If it.ItemBorder = ItemBorder.Top Then e.Graphics.DrawLine(p, 0, y, ClientSize.Width, y)
                    If m_LabelWidth > 0 AndAlso Not String.IsNullOrEmpty(it.Label) Then
                        sf.Alignment = If(it.LabelAlignment = HorizontalAlignment.Left, StringAlignment.Near, If(it.LabelAlignment = HorizontalAlignment.Center, StringAlignment.Center, StringAlignment.Far))
                        e.Graphics.DrawString(it.Label, If(it.LabelFont, Font), b, New RectangleF(2, y, m_LabelWidth - 2, it.Height), sf)
                    End If
                    y += it.Height
                Next
            End Using
        End Sub
    End Class

End Namespace
