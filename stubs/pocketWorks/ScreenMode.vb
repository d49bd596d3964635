' Stand-in for pocketWorks.dev.ScreenMode (switching the device screen orientation); a desktop screen keeps its mode.
Namespace pocketWorks.dev

    Public Class ScreenMode

        ''' <summary>The device would turn its screen to the given mode; here the screen stays as it is.</summary>
        Public Sub ChangeMode(ByVal mode As Integer)
        End Sub

    End Class

End Namespace
