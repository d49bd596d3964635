' Stand-in for Microsoft.WindowsCE.Forms.InputPanel (the device's on-screen keyboard); the desktop keyboard is used instead.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Private mEnabled As Boolean

        Public Event EnabledChanged As System.EventHandler

        ''' <summary>Whether the on-screen keyboard is shown; a change raises EnabledChanged.</summary>
        Public Property Enabled() As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                If value <> mEnabled Then
                    mEnabled = value
                    RaiseEvent EnabledChanged(Me, System.EventArgs.Empty)
                End If
            End Set
        End Property

    End Class

End Namespace
