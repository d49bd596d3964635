' Stand-in for OpenNETCF.Windows.Forms.ButtonEx (the device's owner-drawn button with image and colours).
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace OpenNETCF.Windows.Forms

    Public Class ButtonEx
        Inherits Control

        Private mActiveBackColor As Color = Color.Empty
        Private mActiveForeColor As Color = Color.Empty
        Private mDisabledForeColor As Color = SystemColors.GrayText
        Private mBorderColor As Color = Color.Black
        Private mBorderStyle As BorderStyle = BorderStyle.FixedSingle
        Private mImage As Image
        Private mImageAlign As OpenNETCF.Drawing.ContentAlignment = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Private mTransparentImage As Boolean = True
        Private mPressed As Boolean

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property ActiveBackColor() As Color
            Get
                Return mActiveBackColor
            End Get
            Set(ByVal value As Color)
                mActiveBackColor = value
                Invalidate()
            End Set
        End Property

        Public Property ActiveForeColor() As Color
            Get
                Return mActiveForeColor
            End Get
            Set(ByVal value As Color)
                mActiveForeColor = value
                Invalidate()
            End Set
        End Property

        Public Property DisabledForeColor() As Color
            Get
                Return mDisabledForeColor
            End Get
            Set(ByVal value As Color)
                mDisabledForeColor = value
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

        Public Property Image() As Image
            Get
                Return mImage
            End Get
            Set(ByVal value As Image)
                mImage = value
                Invalidate()
            End Set
        End Property

        Public Property ImageAlign() As OpenNETCF.Drawing.ContentAlignment
            Get
                Return mImageAlign
            End Get
            Set(ByVal value As OpenNETCF.Drawing.ContentAlignment)
                mImageAlign = value
                Invalidate()
            End Set
        End Property

        ''' <summary>When True, the colour of the image's top left pixel is drawn transparent.</summary>
        Public Property TransparentImage() As Boolean
            Get
                Return mTransparentImage
            End Get
            Set(ByVal value As Boolean)
                mTransparentImage = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then
                mPressed = True
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mPressed Then
                mPressed = False
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rc As Rectangle = ClientRectangle
            Dim back As Color = BackColor
            Dim fore As Color = ForeColor
            If mPressed Then
                If Not mActiveBackColor.IsEmpty Then back = mActiveBackColor
                If Not mActiveForeColor.IsEmpty Then fore = mActiveForeColor
            End If
            If Not Enabled Then fore = mDisabledForeColor

            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using

            If mImage IsNot Nothing Then
                Dim x As Integer
                Select Case mImageAlign
                    Case OpenNETCF.Drawing.ContentAlignment.MiddleLeft
                        x = 2
                    Case OpenNETCF.Drawing.ContentAlignment.MiddleRight
                        x = rc.Width - mImage.Width - 2
                    Case Else
                        x = (rc.Width - mImage.Width) \ 2
                End Select
                Dim dest As New Rectangle(x, (rc.Height - mImage.Height) \ 2, mImage.Width, mImage.Height)
                If mTransparentImage AndAlso TypeOf mImage Is Bitmap Then
                    Using ia As New ImageAttributes()
                        Dim key As Color = DirectCast(mImage, Bitmap).GetPixel(0, 0)
                        ia.SetColorKey(key, key)
                        g.DrawImage(mImage, dest, 0, 0, mImage.Width, mImage.Height, GraphicsUnit.Pixel, ia)
                    End Using
                Else
                    g.DrawImage(mImage, dest)
                End If
            End If

            TextRenderer.DrawText(g, Text, Font, rc, fore, _
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)

            Select Case mBorderStyle
                Case BorderStyle.FixedSingle
                    Using p As New Pen(mBorderColor)
                        g.DrawRectangle(p, 0, 0, rc.Width - 1, rc.Height - 1)
                    End Using
                Case BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(g, rc, If(mPressed, Border3DStyle.Sunken, Border3DStyle.Raised))
            End Select
        End Sub

    End Class

End Namespace
