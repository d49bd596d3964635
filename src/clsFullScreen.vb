Imports System.Runtime.InteropServices

''' <summary>
''' Makes a form fill a Windows CE device screen as soon as the object is constructed. The
''' constructor removes the form's border and control box, maximizes it, then has the shell hide the
''' taskbar, input-panel button and Start icon for that form's native window.
''' </summary>
Public Class clsFullScreen

    <DllImport("aygshell.dll")> Private Shared Function SHFullScreen( _
        ByVal hwndRequester As IntPtr, _
        ByVal dwState As Integer) As Integer
    End Function

    <DllImport("coredll.dll")> Private Shared Function GetCapture() As IntPtr
    End Function

    Private Const SHFS_SHOWTASKBAR As Integer = &H1
    Private Const SHFS_HIDETASKBAR As Integer = &H2
    Private Const SHFS_SHOWSIPBUTTON As Integer = &H4
    Private Const SHFS_HIDESIPBUTTON As Integer = &H8
    Private Const SHFS_SHOWSTARTICON As Integer = &H10
    Private Const SHFS_HIDESTARTICON As Integer = &H20

    Public Sub New(ByRef theForm As System.Windows.Forms.Form)
        Dim oldHandle As IntPtr

        With theForm
            ' Briefly capturing the mouse makes the form the capture window, so GetCapture returns
            ' its native handle for the shell calls below.
            .Capture = True
            oldHandle = GetCapture()
            .Capture = False
            .ControlBox = False
            .MaximizeBox = False


            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .WindowState = FormWindowState.Maximized

        End With

        ' Each call passes a single SHFS flag, and each targets the handle obtained while capture
        ' was held.
        SHFullScreen(oldHandle, SHFS_HIDETASKBAR)
        SHFullScreen(oldHandle, SHFS_HIDESIPBUTTON)
        SHFullScreen(oldHandle, SHFS_HIDESTARTICON)

    End Sub
End Class
