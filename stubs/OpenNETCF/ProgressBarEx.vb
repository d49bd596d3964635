' Stand-in for OpenNETCF.Windows.Forms.ProgressBarEx (the device's owner-drawn progress bar) and its enums.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace OpenNETCF.Windows.Forms

    ''' <summary>Classic draws one continuous bar, Interleaved draws it in blocks with gaps.</summary>
    Public Enum ProgressBarExStyle
        Classic
        Interleaved
    End Enum

    ''' <summary>NoGradiant fills with BarColor, Blocks shades from BarGradientColor to BarColor.</summary>
    Public Enum GradiantDrawMode
        NoGradiant
        Blocks
    End Enum

    Public Class ProgressBarEx
        Inherits Control

        Private mMinimum As Integer = 0
        Private mMaximum As Integer = 100
        Private mValue As Integer = 0
        Private mStep As Integer = 10
        Private mBarColor As Color = SystemColors.Highlight
        Private mBarGradientColor As Color = Color.White
        Private mBorderColor As Color = Color.Black
        Private mBorderStyle As BorderStyle = BorderStyle.FixedSingle
        Private mDrawMode As GradiantDrawMode = GradiantDrawMode.NoGradiant
        Private mStyle As ProgressBarExStyle = ProgressBarExStyle.Classic
        Private mShowValueText As Boolean
        Private mShowPercentValueText As Boolean

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Minimum() As Integer
            Get
                Return mMinimum
            End Get
            Set(ByVal value As Integer)
                mMinimum = value
                If mMaximum < value Then mMaximum = value
                Me.Value = mValue
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return mMaximum
            End Get
            Set(ByVal value As Integer)
                mMaximum = value
                If mMinimum > value Then mMinimum = value
                Me.Value = mValue
            End Set
        End Property

        ''' <summary>A value outside Minimum..Maximum is held at the nearer end.</summary>
        Public Property Value() As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = Math.Max(mMinimum, Math.Min(mMaximum, value))
                Invalidate()
            End Set
        End Property

        Public Property [Step]() As Integer
            Get
                Return mStep
            End Get
            Set(ByVal value As Integer)
                mStep = value
            End Set
        End Property

        Public Property BarColor() As Color
            Get
                Return mBarColor
            End Get
            Set(ByVal value As Color)
                mBarColor = value
                Invalidate()
            End Set
        End Property

        Public Property BarGradientColor() As Color
            Get
                Return mBarGradientColor
            End Get
            Set(ByVal value As Color)
                mBarGradientColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return mBorderColor
            End Get
            Set(ByVal value As Color)
                mBorderColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderStyle() As BorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                mBorderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property GradiantDrawmode() As GradiantDrawMode
            Get
                Return mDrawMode
            End Get
            Set(ByVal value As GradiantDrawMode)
                mDrawMode = value
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarExStyle() As ProgressBarExStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As ProgressBarExStyle)
                mStyle = value
                Invalidate()
            End Set
        End Property

        Public Property ShowValueText() As Boolean
            Get
                Return mShowValueText
            End Get
            Set(ByVal value As Boolean)
                mShowValueText = value
                Invalidate()
            End Set
        End Property

        Public Property ShowPercentValueText() As Boolean
            Get
                Return mShowPercentValueText
            End Get
            Set(ByVal value As Boolean)
                mShowPercentValueText = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rc As Rectangle = ClientRectangle
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, rc)
            End Using

            Dim inner As Rectangle = rc
            If mBorderStyle = BorderStyle.Fixed3D Then
                inner.Inflate(-2, -2)
            ElseIf mBorderStyle = BorderStyle.FixedSingle Then
                inner.Inflate(-1, -1)
            End If

            Dim range As Integer = mMaximum - mMinimum
            Dim fraction As Double = 0
            If range > 0 Then fraction = (mValue - mMinimum) / range
            Dim barWidth As Integer = CInt(inner.Width * fraction)

            If barWidth > 0 AndAlso inner.Height > 0 Then
                Dim bar As New Rectangle(inner.X, inner.Y, barWidth, inner.Height)
                Dim brush As Brush
                If mDrawMode = GradiantDrawMode.Blocks Then
                    brush = New LinearGradientBrush(New Rectangle(inner.X, inner.Y - 1, inner.Width, inner.Height + 2), _
                        mBarGradientColor, mBarColor, LinearGradientMode.Vertical)
                Else
                    brush = New SolidBrush(mBarColor)
                End If
                If mStyle = ProgressBarExStyle.Interleaved Then
                    Dim blockWidth As Integer = Math.Max(2, inner.Height \ 2)
                    Dim x As Integer = bar.X
                    While x < bar.Right
                        g.FillRectangle(brush, x, bar.Y, Math.Min(blockWidth, bar.Right - x), bar.Height)
                        x += blockWidth + 2
                    End While
                Else
                    g.FillRectangle(brush, bar)
                End If
                brush.Dispose()
            End If

            Dim caption As String = ""
            If mShowPercentValueText Then
                caption = CInt(fraction * 100).ToString() & "%"
            ElseIf mShowValueText Then
                caption = mValue.ToString()
            End If
            If caption <> "" Then
                TextRenderer.DrawText(g, caption, Font, rc, ForeColor, _
                    TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            End If

            Select Case mBorderStyle
                Case BorderStyle.FixedSingle
                    Using p As New Pen(mBorderColor)
                        g.DrawRectangle(p, 0, 0, rc.Width - 1, rc.Height - 1)
                    End Using
                Case BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(g, rc, Border3DStyle.Sunken)
            End Select
        End Sub

    End Class

End Namespace
