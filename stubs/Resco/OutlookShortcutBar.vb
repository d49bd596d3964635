' Stand-in for the Resco.Controls library (working Windows Forms controls): the OutlookShortcutBar, its groups and shortcuts.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Resco.Controls

    Public Class Shortcut
        Public Property Name As String
        Public Property Text As String
        Public Property Tag As Object
        Public Property AutoTransparent As Boolean
    End Class

    Public Class ShortcutCollection
        Inherits Collection(Of Shortcut)
        Private ReadOnly m_Group As Group

        Friend Sub New(ByVal group As Group)
            m_Group = group
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shortcut)
            MyBase.InsertItem(index, item)
            m_Group.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            m_Group.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_Group.Changed()
        End Sub
    End Class

    Public Class Group
        Friend Owner As OutlookShortcutBar
        Private ReadOnly m_Shortcuts As ShortcutCollection

        Public Sub New()
            m_Shortcuts = New ShortcutCollection(Me)
        End Sub

        Public Property Name As String
        Public Property Text As String
        Public Property Tag As Object
        Public Property ShortcutsViewStyle As ViewStyle = ViewStyle.Large
        Public Property ShortcutsFont As Font
        Public Property ShortcutsBackColor As Color = SystemColors.Window
        Public Property ShortcutsForeColor As Color = SystemColors.WindowText
        Public Property SelShortcutsBackColor As Color = SystemColors.Highlight
        Public Property SelShortcutsForeColor As Color = SystemColors.HighlightText
        ' The index of the selected shortcut, -1 for none.
        Public Property SelectedIndex As Integer = -1

        Public ReadOnly Property Shortcuts As ShortcutCollection
            Get
                Return m_Shortcuts
            End Get
        End Property

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Relayout()
        End Sub
    End Class

    Public Class GroupCollection
        Inherits Collection(Of Group)
        Private ReadOnly m_Owner As OutlookShortcutBar

        Friend Sub New(ByVal owner As OutlookShortcutBar)
            m_Owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Group)
            MyBase.InsertItem(index, item)
            item.Owner = m_Owner
            m_Owner.GroupsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_Owner.GroupsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g As Group In Me
                g.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_Owner.GroupsChanged()
        End Sub
    End Class

    ''' <summary>
    ''' A bar of group headers under an optional title. The selected group's headers stay at the
    ''' top, the later ones at the bottom, and the space between shows the selected group's
    ''' shortcuts: blocks in the Large view style, list lines in the Small one. A left-button mouse
    ''' up raises Click, then selects the group under a header, or selects the shortcut under the
    ''' point and raises SelectedShortcutIndexChanged.
    ''' </summary>
    Public Class OutlookShortcutBar
        Inherits Control

        Public Event SelectedShortcutIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Private Shared ReadOnly s_Measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Private ReadOnly m_Groups As GroupCollection
        Private ReadOnly m_Bar As New VScrollBar
        Private m_Selected As Integer = -1

        Public Property Border As Boolean = True
        Public Property ShowTitle As Boolean
        Public Property TitleFont As Font
        Public Property TitleBackColor As Color = SystemColors.ActiveCaption
        Public Property TitleForeColor As Color = SystemColors.ActiveCaptionText
        Public Property GroupHeight As Integer = 20
        Public Property GroupsFont As Font
        Public Property GroupsBackColor As Color = SystemColors.Control
        Public Property GroupsForeColor As Color = SystemColors.ControlText
        Public Property SelGroupsBackColor As Color = SystemColors.ControlDark
        Public Property SelGroupsForeColor As Color = SystemColors.ControlLightLight

        Public Sub New()
            m_Groups = New GroupCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            ' Click is raised from OnMouseUp.
            SetStyle(ControlStyles.StandardClick, False)
            m_Bar.Visible = False
            AddHandler m_Bar.ValueChanged, Sub(s, e) Invalidate()
            Controls.Add(m_Bar)
        End Sub

        Public ReadOnly Property Groups As GroupCollection
            Get
                Return m_Groups
            End Get
        End Property

        ' The index of the selected (open) group, -1 when there are no groups.
        Public Property SelectedIndex As Integer
            Get
                Return m_Selected
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= m_Groups.Count Then Return
                m_Selected = value
                m_Bar.Value = 0
                Relayout()
            End Set
        End Property

        Friend Sub GroupsChanged()
            If m_Selected >= m_Groups.Count Then m_Selected = m_Groups.Count - 1
            If m_Selected < 0 AndAlso m_Groups.Count > 0 Then m_Selected = 0
            Relayout()
        End Sub

        Private Function TitleHeight() As Integer
            Return If(ShowTitle, If(TitleFont, Font).Height + 8, 0)
        End Function

        Private Function HeaderRect(ByVal index As Integer) As Rectangle
            Dim y As Integer
            If index <= m_Selected Then
                y = TitleHeight() + index * GroupHeight
            Else
                y = ClientSize.Height - (m_Groups.Count - index) * GroupHeight
            End If
            Return New Rectangle(0, y, ClientSize.Width, GroupHeight)
        End Function

        Private Function ContentRect() As Rectangle
            If m_Selected < 0 Then Return Rectangle.Empty
            Dim top As Integer = HeaderRect(m_Selected).Bottom
            Dim bottom As Integer = ClientSize.Height - (m_Groups.Count - m_Selected - 1) * GroupHeight
            Return New Rectangle(0, top, ClientSize.Width, Math.Max(0, bottom - top))
        End Function

        ' The shortcut rectangles of the selected group, relative to the unscrolled content top.
        Private Function ShortcutRects(ByRef scrolling As Boolean) As List(Of Rectangle)
            Dim content As Rectangle = ContentRect()
            Dim rects As List(Of Rectangle) = MeasureShortcuts(content.Width)
            scrolling = rects.Count > 0 AndAlso rects(rects.Count - 1).Bottom > content.Height
            If scrolling Then rects = MeasureShortcuts(content.Width - m_Bar.Width)
            Return rects
        End Function

        Private Function MeasureShortcuts(ByVal width As Integer) As List(Of Rectangle)
            Dim rects As New List(Of Rectangle)
            If m_Selected < 0 Then Return rects
            Dim g As Group = m_Groups(m_Selected)
            Dim font As Font = If(g.ShortcutsFont, Me.Font)
            Dim large As Boolean = g.ShortcutsViewStyle = ViewStyle.Large
            Dim y As Integer = 0
            For Each s As Shortcut In g.Shortcuts
                Dim textWidth As Integer = Math.Max(1, width - If(large, 16, 8))
                Dim h As Integer = CInt(Math.Ceiling(s_Measure.MeasureString(If(s.Text, ""), font, textWidth).Height))
                If large Then
                    rects.Add(New Rectangle(4, y + 4, width - 8, h + 12))
                    y += h + 16
                Else
                    rects.Add(New Rectangle(0, y, width, h + 4))
                    y += h + 5
                End If
            Next
            Return rects
        End Function

        ' Places the scroll bar beside the shortcuts when they exceed their space, and repaints.
        Friend Sub Relayout()
            Dim scrolling As Boolean
            Dim rects As List(Of Rectangle) = ShortcutRects(scrolling)
            Dim content As Rectangle = ContentRect()
            If scrolling Then
                Dim total As Integer = rects(rects.Count - 1).Bottom + 4
                Dim value As Integer = Math.Min(m_Bar.Value, total - content.Height)
                m_Bar.Value = 0
                m_Bar.SetBounds(content.Right - m_Bar.Width, content.Y, m_Bar.Width, content.Height)
                m_Bar.Maximum = total - 1
                m_Bar.LargeChange = Math.Max(1, content.Height)
                m_Bar.SmallChange = 16
                m_Bar.Value = Math.Max(0, value)
            Else
                m_Bar.Value = 0
            End If
            m_Bar.Visible = scrolling
            If Not IsDisposed Then Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Private Shared Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal r As Rectangle, ByVal align As StringAlignment, ByVal wrap As Boolean)
            Using sf As New StringFormat(If(wrap, CType(0, StringFormatFlags), StringFormatFlags.NoWrap)), b As New SolidBrush(color)
                sf.Alignment = align
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(If(text, ""), font, b, r, sf)
            End Using
        End Sub

        Private Shared Sub Fill(ByVal g As Graphics, ByVal color As Color, ByVal r As Rectangle)
            Using b As New SolidBrush(color)
                g.FillRectangle(b, r)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            If ShowTitle Then
                Dim r As New Rectangle(0, 0, ClientSize.Width, TitleHeight())
                Fill(g, TitleBackColor, r)
                DrawText(g, Text, If(TitleFont, Font), TitleForeColor, r, StringAlignment.Near, False)
            End If
            For i As Integer = 0 To m_Groups.Count - 1
                Dim r As Rectangle = HeaderRect(i)
                Dim sel As Boolean = i = m_Selected
                Fill(g, If(sel, SelGroupsBackColor, GroupsBackColor), r)
                g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width - 1, r.Height - 1)
                r.Inflate(-4, 0)
                DrawText(g, m_Groups(i).Text, If(GroupsFont, Font), If(sel, SelGroupsForeColor, GroupsForeColor), r, StringAlignment.Near, False)
            Next
            If m_Selected >= 0 Then
                Dim grp As Group = m_Groups(m_Selected)
                Dim content As Rectangle = ContentRect()
                Dim scrolling As Boolean
                Dim rects As List(Of Rectangle) = ShortcutRects(scrolling)
                Dim offset As Integer = content.Y - If(scrolling, m_Bar.Value, 0)
                Dim large As Boolean = grp.ShortcutsViewStyle = ViewStyle.Large
                g.SetClip(content)
                For j As Integer = 0 To rects.Count - 1
                    Dim r As Rectangle = rects(j)
                    r.Offset(0, offset)
                    Dim sel As Boolean = j = grp.SelectedIndex
                    Dim back As Color = If(sel, grp.SelShortcutsBackColor, grp.ShortcutsBackColor)
                    If back.A > 0 Then Fill(g, back, r)
                    If large Then g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width - 1, r.Height - 1)
                    r.Inflate(-4, 0)
                    DrawText(g, grp.Shortcuts(j).Text, If(grp.ShortcutsFont, Font), If(sel, grp.SelShortcutsForeColor, grp.ShortcutsForeColor), r, If(large, StringAlignment.Center, StringAlignment.Near), True)
                Next
                g.ResetClip()
            End If
            If Border Then ControlPaint.DrawBorder(g, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
            MyBase.OnPaint(e)
        End Sub

        ' Hit test: a group header selects its group; a shortcut of the open group becomes that
        ' group's SelectedIndex and raises SelectedShortcutIndexChanged.
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Left Then Return
            OnClick(e)
            For i As Integer = 0 To m_Groups.Count - 1
                If HeaderRect(i).Contains(e.Location) Then
                    If i <> m_Selected Then SelectedIndex = i
                    Return
                End If
            Next
            Dim content As Rectangle = ContentRect()
            If Not content.Contains(e.Location) Then Return
            Dim scrolling As Boolean
            Dim rects As List(Of Rectangle) = ShortcutRects(scrolling)
            Dim y As Integer = e.Y - content.Y + If(scrolling, m_Bar.Value, 0)
            For j As Integer = 0 To rects.Count - 1
                If rects(j).Contains(e.X, y) Then
                    m_Groups(m_Selected).SelectedIndex = j
                    Invalidate()
                    RaiseEvent SelectedShortcutIndexChanged(Me, EventArgs.Empty)
                    Return
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not m_Bar.Visible Then Return
            Dim top As Integer = m_Bar.Maximum - m_Bar.LargeChange + 1
            m_Bar.Value = Math.Max(0, Math.Min(top, m_Bar.Value - e.Delta \ 120 * m_Bar.SmallChange * 2))
        End Sub
    End Class

End Namespace
