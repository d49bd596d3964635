Imports Xunit

Public Class RegisterBarTests

    Private Shared Function Texts(ByVal list As Resco.Controls.AdvancedList, ByVal column As Integer) As List(Of String)
        Dim result As New List(Of String)
        For Each r As Resco.Controls.Row In list.DataRows
            result.Add(CStr(r(column)))
        Next
        Return result
    End Function

    <Fact>
    Public Sub ShortcutsOpenAGroupAllGroupsAndARound()
        ' The lists are filled inside the steps on the program's thread and read only after
        ' RunProgram returns, since Run waits for that thread to end.
        Dim groupTeams, groupGames, allGroups, round16 As List(Of String)
        ' Starts without a database, so the lists do not depend on what earlier tests saved.
        ProgramDriver.RemoveDatabase()
        Dim driver As New ProgramDriver()
        driver.OnForm(Of frm_Main)(Sub(f) ProgramDriver.ClickShortcut(f.menBar, 0, 0))
        driver.OnForm(Of frm_Group)(Sub(g)
                                        groupTeams = Texts(g.ladvGroupOverview, 0)
                                        groupGames = Texts(g.ladvGroupGames, 1)
                                        ProgramDriver.Press(g.cmdBack)
                                    End Sub)
        ' Waiting for the group screen to close keeps the next OnForm from matching the old
        ' screen, which is still open.
        driver.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing,
                    Sub() ProgramDriver.ClickShortcut(frmMain.menBar, 0, 8))
        driver.OnForm(Of frm_Group)(Sub(g)
                                        allGroups = Texts(g.ladvGroupOverview, 0)
                                        ProgramDriver.Press(g.cmdBack)
                                    End Sub)
        driver.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing,
                    Sub() ProgramDriver.ClickShortcut(frmMain.menBar, 1, 8))
        driver.OnForm(Of frm_Finals)(Sub(f)
                                         round16 = Texts(f.ladvFinals, 1)
                                         ProgramDriver.Press(f.cmdBack)
                                     End Sub)
        ' The last step must end the program; closing the main screen ends its message loop.
        driver.Wait(Function() ProgramDriver.Open(Of frm_Finals)() Is Nothing, Sub() frmMain.Close())
        driver.RunProgram()

        Assert.Equal({"Germany", "Costa Rica", "Poland", "Ecuador"}, groupTeams.ToArray())
        Assert.Equal(6, groupGames.Count)
        Assert.Equal("Germany", groupGames(0))
        ' Eight group captions and the 32 teams.
        Assert.Equal(40, allGroups.Count)
        Assert.Equal("Group A", allGroups(0))
        ' Each group takes five rows, its caption and four teams, so Group H, the eighth, starts
        ' at 7 × 5 = 35.
        Assert.Equal("Group H", allGroups(35))
        Assert.Equal(8, round16.Count)
        Assert.Contains("Winner", round16(0))
    End Sub

End Class
