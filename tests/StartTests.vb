Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly attribute turns off parallel runs, because these tests share the program folder,
''' its files and modMain's shared state.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartCreatesTheCupAndTheNextStartOpensIt()
        ' Without a database this run is a first start, which sets modMain.wkFirstRun.
        ProgramDriver.RemoveDatabase()
        Dim main As frm_Main = Nothing
        Dim groups As New List(Of String)
        Dim round16 As String = ""
        Dim driver As New ProgramDriver()
        driver.OnForm(Of frm_Main)(Sub(f)
                                       main = f
                                       For Each g As Resco.Controls.Group In f.menBar.Groups
                                           ' Each entry reads "tag:shortcut count", such as
                                           ' "Group:9".
                                           groups.Add(g.Tag & ":" & g.Shortcuts.Count)
                                       Next
                                       ' The second group's first shortcut is the first
                                       ' round-of-16 match, whose text names both qualifying
                                       ' places and the venue.
                                       round16 = f.menBar.Groups(1).Shortcuts(0).Text
                                       f.Close()
                                   End Sub)
        driver.RunProgram()

        Assert.True(modMain.wkFirstRun)
        Assert.Equal("World Cup 2006", main.menBar.Text)
        ' There are five groups, for the group stage and four knockout rounds with 9, 9, 5, 3 and
        ' 2 shortcuts.
        Assert.Equal({"Group:9", "8F:9", "4F:5", "2F:3", "Fin:2"}, groups.ToArray())
        Assert.Contains("Winner Group A", round16)
        Assert.Contains("Runner-up Group B", round16)
        Assert.Contains("Munich - ", round16)
        Assert.True(File.Exists(Path.Combine(ProgramDriver.Folder, "dbmySoccer.sdf")))
        ' The register file is taken in once and kept as the backup.
        Assert.False(File.Exists(Path.Combine(ProgramDriver.Folder, "WC2006-Lok.Rcfg")))

        ' The flag is shared and is still True from the first run, so it is cleared to show that
        ' the second start does not set it again.
        modMain.wkFirstRun = False
        Dim title As String = ""
        driver = New ProgramDriver()
        driver.OnForm(Of frm_Main)(Sub(f)
                                       title = f.menBar.Text
                                       f.Close()
                                   End Sub)
        driver.RunProgram()
        Assert.False(modMain.wkFirstRun)
        Assert.Equal("World Cup 2006", title)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Dim main As frm_Main = Nothing
        Dim driver As New ProgramDriver()
        driver.OnForm(Of frm_Main)(Sub(f)
                                       main = f
                                       ' Exit is pressed from inside the form callback, while the
                                       ' program is running.
                                       ProgramDriver.Press(f.cmdExit)
                                   End Sub)
        ' RunProgram returns only when the program's main loop has ended.
        driver.RunProgram()
        Assert.False(main.Visible)
    End Sub

End Class
