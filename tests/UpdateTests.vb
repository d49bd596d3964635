Imports System.IO
Imports System.Windows.Forms
Imports System.Net
Imports Xunit

Public Class UpdateTests

    Private Shared ReadOnly Downloaded As String = Path.Combine(ProgramDriver.Folder, "WC2006_results.Cres")
    Private Shared ReadOnly ServerFiles As String = Path.Combine(ProgramDriver.Folder, "files")
    ''' <summary>
    ''' The port is chosen once for the class and used by both the proxy variable and every server
    ''' the tests start.
    ''' </summary>
    Private Shared ReadOnly Port As Integer = FreePort()

    ''' <summary>
    ''' The shared constructor runs before any member of the class is used, so the proxy is set
    ''' before a test starts the program.
    ''' </summary>
    Shared Sub New()
        ' The program reaches the results server through the standard proxy setting.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & Port)
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system pick a free loopback port, and the listener is stopped at once so
        ' the results server can bind it.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Private Shared Function Combo(ByVal f As frm_Update, ByVal name As String) As Resco.Controls.ItemComboBox
        ' CType throws InvalidCastException if the named item is not an ItemComboBox.
        Return CType(f.detView.Items(name), Resco.Controls.ItemComboBox)
    End Function

    ' Opens the update screen as the main menu does, takes the action (0 internet, 1 local from the
    ' program folder), starts it and gives back the closing info line.
    Private Shared Function RunUpdate(ByVal action As Integer, Optional ByVal texts As List(Of String) = Nothing) As String
        Dim info As String = ""
        Dim d As New ProgramDriver()
        ' Choosing the action, for a local update the second location entry, and then pressing the
        ' menu button are queued on the update form in that order.
        d.OnForm(Of frm_Update)(Sub(f) Combo(f, "cbxAction").SelectedIndex = action)
        If action = 1 Then d.OnForm(Of frm_Update)(Sub(f) Combo(f, "cbxLocation").SelectedIndex = 1)
        d.OnForm(Of frm_Update)(Sub(f) ProgramDriver.Press(f.cmdMenu))
        If texts IsNot Nothing Then d.Answer(DialogResult.OK, texts)
        ' Waits until the info line begins with "The update", keeps that line and exits the form.
        ' If that never happens, info stays "".
        d.Wait(Function() frmUpdate.lblInfo.Text.StartsWith("The update"),
               Sub()
                   info = frmUpdate.lblInfo.Text
                   ProgramDriver.Press(frmUpdate.cmdExit)
               End Sub)
        d.Run(Sub()
                  ' The Wait callback reads the shared frmUpdate, so it must be assigned before
                  ' ShowDialog blocks.
                  frmUpdate = New frm_Update()
                  frmUpdate.ShowDialog()
              End Sub)
        Return info
    End Function

    Private Shared Function Game1() As String
        ' The "||" concatenation gives "team goals:goals", for example "GER 4:2" after an update
        ' and "GER -1:-1" while there is no result.
        Return StartJobsTests.Sql("SELECT fldTeam1ID || ' ' || fldTeam1Goals || ':' || fldTeam2Goals FROM tblGames WHERE fldGameID = 1").ToString()
    End Function

    <Fact>
    Public Sub InternetUpdateLoadsTheResultsFromTheServer()
        StartJobsTests.FirstStart()
        Dim server As HttpListener = ResultsServer.Start(Port, ServerFiles)
        Try
            Assert.Equal("The update is complete.", RunUpdate(0))
        Finally
            server.Close()
        End Try
        Assert.Equal("GER 4:2", Game1())
        Assert.Equal(3, CInt(StartJobsTests.Sql("SELECT fldPoints FROM tblGroups WHERE fldGroupNumber = 'A4'")))
        ' The downloaded file is removed once its results are stored.
        Assert.False(File.Exists(Downloaded))
    End Sub

    <Fact>
    Public Sub ALargeDownloadIsSavedWholeOverALongerOldFile()
        StartJobsTests.FirstStart()
        ' The folder name carries the port, so it does not clash with a folder from another run.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "results-" & Port)
        Directory.CreateDirectory(folder)
        ' A file of over 100 KB, and an older download left in the program folder that is longer still.
        Dim text As String = File.ReadAllText(Path.Combine(ServerFiles, "WC2006_results.Cres")).Replace("?>", "?><!--" & New String("x"c, 150000) & "-->")
        File.WriteAllText(Path.Combine(folder, "WC2006_results.Cres"), text)
        ' The stale file is 1000 spaces and "<broken>" longer than the new download, so any of its
        ' tail left behind would break the parse. The complete update shows the new file was
        ' written whole.
        File.WriteAllText(Downloaded, text & New String(" "c, 1000) & "<broken>")
        Dim server As HttpListener = ResultsServer.Start(Port, folder)
        Try
            Assert.Equal("The update is complete.", RunUpdate(0))
        Finally
            server.Close()
            Directory.Delete(folder, True)
        End Try
        Assert.Equal("GER 4:2", Game1())
    End Sub

    <Fact>
    Public Sub LocalUpdateLoadsTheChosenFile()
        StartJobsTests.FirstStart()
        ' A local update reads the file at the download path in the program folder.
        File.Copy(Path.Combine(ServerFiles, "WC2006_results.Cres"), Downloaded, True)
        Assert.Equal("The update is complete.", RunUpdate(1))
        Assert.Equal("GER 4:2", Game1())
        Assert.False(File.Exists(Downloaded))
    End Sub

    <Fact>
    Public Sub FailedDownloadOrBrokenFileStoresNothing()
        StartJobsTests.FirstStart()
        ' No server answers.
        Assert.Equal("The update failed.", RunUpdate(0))
        ' A file without its update tasks fails after its games were written.
        File.WriteAllText(Downloaded, File.ReadAllText(Path.Combine(ServerFiles, "WC2006_results.Cres")).Replace("tblUpdateTasks", "tblOther"))
        Assert.Equal("The update failed.", RunUpdate(1))
        ' Game 1 still has no result, so the games already written were not kept after the
        ' failure.
        Assert.Equal("GER -1:-1", Game1())
        File.Delete(Downloaded)
    End Sub

    <Fact>
    Public Sub LocalUpdateWithoutAFileAsksForOne()
        StartJobsTests.FirstStart()
        ' With no file present, the local choice has nothing to load.
        File.Delete(Downloaded)
        Dim texts As New List(Of String)
        Assert.Equal("The update failed.", RunUpdate(1, texts))
        ' The only dialog asks for the missing File entry.
        Assert.Equal({"Please choose an entry for:" & vbCrLf & "File"}, texts.ToArray())
    End Sub

End Class
