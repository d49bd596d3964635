Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' Drives the program as a user would: a timer runs the script's steps one after another inside
' the program's own message loops (modal screens and message boxes included). A step waits until
' its condition holds, then acts; a step whose action opens a modal screen lets the next steps
' run inside that screen's loop.
Friend Class ProgramDriver

    Private ReadOnly conditions As New List(Of Func(Of Boolean))
    Private ReadOnly actions As New List(Of Action)
    Private nextStep As Integer
    Private failure As Exception
    Private marshalHandle As IntPtr

    ' The program's menu sounds go to ALSA's null device: Mono's silent fallback never ends a
    ' sound, and each one would keep a pool thread spinning.
    Shared Sub New()
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", Path.Combine(Folder, "asound.conf"))
    End Sub

    Public Function Wait(ByVal condition As Func(Of Boolean), ByVal action As Action) As ProgramDriver
        conditions.Add(condition)
        actions.Add(action)
        Return Me
    End Function

    Public Function [Do](ByVal action As Action) As ProgramDriver
        Return Wait(Function() True, action)
    End Function

    ' Waits for an open, visible screen of type T and hands it to the action.
    Public Function OnForm(Of T As Form)(ByVal action As Action(Of T)) As ProgramDriver
        Return Wait(Function() Open(Of T)() IsNot Nothing, Sub() action(Open(Of T)()))
    End Function

    ' Waits for a message box, keeps its text in the list and answers it once the box has stayed
    ' open a few ticks (under Mono an answer given as the box appears can be lost).
    Public Function Answer(ByVal result As DialogResult, Optional ByVal texts As List(Of String) = Nothing) As ProgramDriver
        Dim ticks As Integer = 0
        Return Wait(Function()
                        ticks = If(MessageBoxForm() Is Nothing, 0, ticks + 1)
                        Return ticks > 3
                    End Function,
                    Sub()
                        Dim box As Form = MessageBoxForm()
                        If texts IsNot Nothing Then texts.Add(MessageText(box))
                        box.DialogResult = result
                    End Sub)
    End Function

    ' Starts the program through modMain.main and runs the script; the last step must end it.
    Public Sub RunProgram(Optional ByVal seconds As Integer = 90)
        ' The last run's database connection ends as it would with its process.
        If modMain.clsDBase IsNot Nothing Then modMain.clsDBase.conDatabase.Close()
        modMain.frmMain = Nothing
        Run(AddressOf modMain.main, seconds, True)
    End Sub

    ' Runs the program on a thread of its own, as the program's one UI thread.
    Public Sub Run(ByVal program As Action, Optional ByVal seconds As Integer = 90, Optional ByVal withMain As Boolean = False)
        Dim worker As New Threading.Thread(Sub() RunHere(program, seconds, withMain))
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        ' A program that hangs in its own code never reaches the script's timeout: it is stopped.
        If Not worker.Join(TimeSpan.FromSeconds(seconds + 30)) Then
            worker.Abort()
            Throw New TimeoutException("The program hung at step " & nextStep & " of " & actions.Count)
        End If
        If failure IsNot Nothing Then Throw New Exception("The script failed: " & failure.ToString(), failure)
        If nextStep < actions.Count Then Throw New Exception("The program ended at step " & nextStep & " of " & actions.Count)
    End Sub

    Private Sub RunHere(ByVal program As Action, ByVal seconds As Integer, ByVal withMain As Boolean)
        ' A new start of the program gets a new main screen, made on the program's thread.
        If modMain.frmMain Is Nothing OrElse modMain.frmMain.IsDisposed Then modMain.frmMain = New frm_Main()
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim marshal As New Control()
        marshal.CreateControl()
        marshalHandle = marshal.Handle
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick,
            Sub()
                If failure Is Nothing AndAlso watch.Elapsed.TotalSeconds > seconds Then
                    failure = New TimeoutException("step " & nextStep & " of " & actions.Count & " never came")
                End If
                If failure IsNot Nothing Then
                    ' Open dialogs are cancelled so that their loops end with the program.
                    Dim dialogs As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                    If dialogs.Length = 0 Then Application.Exit() Else dialogs.Last().DialogResult = DialogResult.Cancel
                    Return
                End If
                If nextStep >= actions.Count Then Return
                Dim current As Integer = nextStep
                Try
                    If Not conditions(current)() Then Return
                    nextStep += 1
                    ' Posted, not run inside the tick: Mono holds back further ticks while one
                    ' runs, and the action may open a modal screen.
                    marshal.BeginInvoke(New Action(Of Object)(AddressOf RunAction), actions(current))
                Catch ex As Exception
                    If failure Is Nothing Then failure = ex
                End Try
            End Sub
        ' An error inside the program's own handlers fails the script.
        Dim onError As Threading.ThreadExceptionEventHandler =
            Sub(sender, e)
                If failure Is Nothing Then failure = e.Exception
            End Sub
        AddHandler Application.ThreadException, onError
        ' With the whole program the script starts with its first screen (before its Load).
        If withMain Then
            AddHandler modMain.frmMain.HandleCreated, Sub() timer.Start()
        Else
            timer.Start()
        End If
        Try
            program()
        Catch ex As Exception
            If failure Is Nothing Then failure = ex
        Finally
            RemoveHandler Application.ThreadException, onError
            timer.Stop()
            timer.Dispose()
            marshal.Dispose()
        End Try
    End Sub

    Private Shared ReadOnly PostMessage As MethodInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethods(BindingFlags.Static Or BindingFlags.NonPublic).First(Function(m) m.Name = "PostMessage" AndAlso m.GetParameters().Length = 4)

    Private Sub RunAction(ByVal action As Object)
        Try
            DirectCast(action, Action)()
        Catch ex As Exception
            If failure Is Nothing Then failure = ex
        End Try
        ' Mono runs timers and posted calls inside its wait for a message, and a dialog's loop
        ' notices that the dialog was closed only after a message: an empty one stands in for the
        ' user's next mouse move.
        PostMessage.Invoke(Nothing, New Object() {marshalHandle, [Enum].ToObject(PostMessage.GetParameters()(1).ParameterType, 0), IntPtr.Zero, IntPtr.Zero})
    End Sub

    Public Shared Function Open(Of T As Form)() As T
        For Each f As Form In Application.OpenForms
            If TypeOf f Is T AndAlso Shown(f) Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    ' Visible and done loading: a screen's Load may pump messages (DoEvents) before its data is in.
    Private Shared Function Shown(ByVal f As Form) As Boolean
        Return f.Visible AndAlso CBool(GetType(Form).GetField("shown_raised", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    Public Shared Function MessageBoxForm() As Form
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso Shown(f) Then Return f
        Next
        Return Nothing
    End Function

    Private Shared Function MessageText(ByVal box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function

    ' A user's click at a point of a control: the control's own mouse handler does the hit test.
    Public Shared Sub Click(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Dim m As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic)
        m.Invoke(target, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' A user's press of a button: down, the button's Click, up.
    Public Shared Sub Press(ByVal button As Control)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, button.Width \ 2, button.Height \ 2, 0)
        For Each name As String In New String() {"OnMouseDown", "OnClick", "OnMouseUp"}
            Dim m As MethodInfo = GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic)
            m.Invoke(button, New Object() {If(name = "OnClick", EventArgs.Empty, e)})
        Next
    End Sub

    Private Shared Function Member(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim m As MethodInfo = target.GetType().GetMethod(name, flags)
        If m IsNot Nothing Then Return m.Invoke(target, args)
        Return target.GetType().GetField(name, flags).GetValue(target)
    End Function

    ' Clicks shortcut s of group g of the register bar, opening the group first, at the place the
    ' bar draws it (scrolled into view).
    Public Shared Sub ClickShortcut(ByVal bar As Resco.Controls.OutlookShortcutBar, ByVal g As Integer, ByVal s As Integer)
        If bar.SelectedIndex <> g Then
            Dim header As Drawing.Rectangle = DirectCast(Member(bar, "HeaderRect", g), Drawing.Rectangle)
            Click(bar, header.X + 5, header.Y + 5)
        End If
        Dim content As Drawing.Rectangle = DirectCast(Member(bar, "ContentRect"), Drawing.Rectangle)
        Dim args As Object() = {False}
        Dim rects As List(Of Drawing.Rectangle) = DirectCast(bar.GetType().GetMethod("ShortcutRects", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(bar, args), List(Of Drawing.Rectangle))
        Dim offset As Integer = 0
        If CBool(args(0)) Then
            Dim scroll As ScrollBar = DirectCast(Member(bar, "m_Bar"), ScrollBar)
            scroll.Value = Math.Min(rects(s).Y, scroll.Maximum - scroll.LargeChange + 1)
            offset = scroll.Value
        End If
        Click(bar, rects(s).X + 5, content.Y + rects(s).Y - offset + 5)
    End Sub

    ' Clicks row r of a list at x (and y within the row), scrolled into view.
    Public Shared Sub ClickRow(ByVal list As Resco.Controls.AdvancedList, ByVal r As Integer, Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 3)
        Dim top As Integer = 0
        For i As Integer = 0 To r - 1
            top += CInt(Member(list, "RowHeight", list.DataRows(i)))
        Next
        If CBool(Member(list, "m_Scrolling")) Then
            Dim scroll As ScrollBar = DirectCast(Member(list, "m_Bar"), ScrollBar)
            scroll.Value = Math.Min(top, scroll.Maximum - scroll.LargeChange + 1)
        End If
        Click(list, x, CInt(Member(list, "HeaderHeight")) + top - CInt(Member(list, "ScrollOffset")) + y)
    End Sub

    Public Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(frm_Main).Assembly.Location)

    ' A fresh program folder state: no database, no pending register file.
    Public Shared Sub RemoveDatabase()
        For Each name As String In New String() {"dbmySoccer.sdf", "dbmySoccer.sdf.bak", "WC2006-Lok.Rcfg"}
            File.Delete(Path.Combine(Folder, name))
        Next
    End Sub

End Class
