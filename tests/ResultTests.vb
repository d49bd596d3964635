Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports Xunit

Public Class ResultTests
    Implements IDisposable

    ' The results entered here are not left to the other tests.
    Public Sub Dispose() Implements IDisposable.Dispose
        ProgramDriver.RemoveDatabase()
    End Sub

    ' Column v of the rows of a query on the program's own database, with values @p0, @p1, ...
    Private Shared Function Query(ByVal sql As String, ParamArray values() As Object) As List(Of String)
        Dim cmd As New SqlCeCommand(sql, clsDBase.conDatabase)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Dim result As New List(Of String)
        Dim reader As SqlCeDataReader = cmd.ExecuteReader()
        While reader.Read()
            result.Add(reader("v").ToString())
        End While
        reader.Close()
        Return result
    End Function

    ' Rank and team of each team of a group, best first.
    Private Shared Function Ranks(ByVal group As String) As String
        Return String.Join(",", Query("SELECT fldGroupRank || ' ' || fldTeamID AS v FROM tblGroups WHERE fldYearID = @p0 AND fldGroupID = @p1 ORDER BY fldGroupRank, fldTeamID", wkCurrCup, group))
    End Function

    Private Shared Function Teams(ByVal game As Integer) As String
        Return Query("SELECT fldTeam1ID || '|' || fldTeam2ID AS v FROM tblGames WHERE fldYearID = @p0 AND fldGameID = @p1", wkCurrCup, game)(0)
    End Function

    Private Shared Sub SetTeams(ByVal game As Integer, ByVal team1 As String, ByVal team2 As String)
        StartJobsTests.Sql("UPDATE tblGames SET fldTeam1ID = ?, fldTeam2ID = ? WHERE fldYearID = ? AND fldGameID = ?", team1, team2, wkCurrCup, game)
    End Sub

    ' Saves results ({game, goals 1, goals 2}) as the result screen does, for the teams the match holds.
    Friend Shared Sub Save(ParamArray results()() As Integer)
        For Each r As Integer() In results
            Dim game As String() = Query("SELECT fldGameType || '|' || fldTeam1ID || '|' || fldTeam2ID AS v FROM tblGames WHERE fldYearID = @p0 AND fldGameID = @p1", wkCurrCup, r(0))(0).Split("|"c)
            clsMatches.UpdateGame(game(0), r(0), game(1), r(1), game(2), r(2))
        Next
    End Sub

    ' Runs the steps in a new cup of the started program and ends it; message boxes they open are
    ' answered with OK and their texts returned.
    Private Shared Function InNewCup(ByVal steps As Action, Optional ByVal messages As Integer = 0) As List(Of String)
        ProgramDriver.RemoveDatabase()
        Dim texts As New List(Of String)
        Dim done As Boolean = False
        Dim d As New ProgramDriver()
        d.OnForm(Of frm_Main)(Sub(f)
                                  steps()
                                  done = True
                              End Sub)
        For i As Integer = 1 To messages
            d.Answer(DialogResult.OK, texts)
        Next
        d.Wait(Function() done, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Return texts
    End Function

    Private Shared Sub Enter(ByVal d As ProgramDriver, ByVal goals1 As String, ByVal goals2 As String)
        d.OnForm(Of frm_Game)(Sub(g)
                                  g.txtGoals1.Text = goals1
                                  g.txtGoals2.Text = goals2
                                  ProgramDriver.Press(g.cmdSave)
                              End Sub)
    End Sub

    <Fact>
    Public Sub ResultsEnteredOnTheScreensFillTheTableAndTheRounds()
        ProgramDriver.RemoveDatabase()
        Dim table As New List(Of String)
        Dim captions As New List(Of String)
        Dim d As New ProgramDriver()
        d.OnForm(Of frm_Main)(Sub(f) ProgramDriver.ClickShortcut(f.menBar, 0, 0))
        ' Group A's six matches, in the order the group screen lists them.
        Dim row As Integer = 0
        For Each result As String() In {({"4", "2"}), ({"0", "2"}), ({"1", "0"}), ({"3", "0"}), ({"0", "3"}), ({"1", "2"})}
            d.Wait(Function() ProgramDriver.Open(Of frm_Game)() Is Nothing AndAlso ProgramDriver.Open(Of frm_Group)() IsNot Nothing,
                   Sub()
                       ProgramDriver.ClickRow(ProgramDriver.Open(Of frm_Group)().ladvGroupGames, row, 60)
                       row += 1
                   End Sub)
            Enter(d, result(0), result(1))
        Next
        d.Wait(Function() ProgramDriver.Open(Of frm_Game)() Is Nothing,
               Sub()
                   Dim g As frm_Group = ProgramDriver.Open(Of frm_Group)()
                   For Each r As Resco.Controls.Row In g.ladvGroupOverview.DataRows
                       table.Add(String.Join(" ", {r(0), r(1), r(2), r(3), r(4), r(5), r(6), r(7)}))
                   Next
                   ProgramDriver.Press(g.cmdBack)
               End Sub)
        ' Match 49 from the bar, then quarter final 57 from its round screen.
        d.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing,
               Sub()
                   captions.Add(frmMain.menBar.Groups(1).Shortcuts(0).Text)
                   captions.Add(frmMain.menBar.Groups(1).Shortcuts(2).Text)
                   ProgramDriver.ClickShortcut(frmMain.menBar, 1, 0)
               End Sub)
        Enter(d, "2", "1")
        d.Wait(Function() ProgramDriver.Open(Of frm_Game)() Is Nothing, Sub() ProgramDriver.ClickShortcut(frmMain.menBar, 2, 4))
        d.OnForm(Of frm_Finals)(Sub(f) ProgramDriver.ClickRow(f.ladvFinals, 0, 60))
        Enter(d, "1", "0")
        d.Wait(Function() ProgramDriver.Open(Of frm_Game)() Is Nothing, Sub() ProgramDriver.Press(ProgramDriver.Open(Of frm_Finals)().cmdBack))
        d.Wait(Function() ProgramDriver.Open(Of frm_Finals)() Is Nothing,
               Sub()
                   captions.Add(frmMain.menBar.Groups(2).Shortcuts(0).Text)
                   ProgramDriver.Press(frmMain.cmdExit)
               End Sub)
        d.RunProgram()

        Assert.Equal({"Germany 1 3 9 3 0 0 8:2", "Ecuador 2 3 6 2 0 1 5:3", "Poland 3 3 3 1 0 2 2:4", "Costa Rica 4 3 0 0 0 3 3:9"}, table.ToArray())
        Assert.Matches("Germany\s+- : -\s+Runner-up Group B", captions(0))
        Assert.Matches("Winner Group B\s+- : -\s+Ecuador", captions(1))
        Assert.Matches("Germany\s+1 : 0\s+Winner Match 50", captions(2))
        Assert.Equal("GER|S58", Teams(61))
    End Sub

    ' Under Mono a result screen left to the finalizer together with the message box it showed
    ' takes the program down, so the screen is disposed as it closes.
    <Fact>
    Public Sub TheResultScreenThatShowedTheTossMessageIsDisposedWhenItCloses()
        ProgramDriver.RemoveDatabase()
        Dim disposed As Boolean = False
        Dim d As New ProgramDriver()
        d.OnForm(Of frm_Main)(Sub(f)
                                  Save({1, 1, 0}, {2, 0, 0}, {17, 1, 0}, {18, 0, 0}, {33, 0, 1})
                                  ProgramDriver.ClickShortcut(f.menBar, 0, 0)
                              End Sub)
        d.OnForm(Of frm_Group)(Sub(g) ProgramDriver.ClickRow(g.ladvGroupGames, 5, 60))
        d.OnForm(Of frm_Game)(Sub(g) AddHandler g.Disposed, Sub() disposed = True)
        Enter(d, "0", "0")
        d.Answer(DialogResult.OK)
        d.Wait(Function() ProgramDriver.Open(Of frm_Game)() Is Nothing AndAlso ProgramDriver.Open(Of frm_Group)() IsNot Nothing,
               Sub()
                   Assert.True(disposed)
                   GC.Collect()
                   GC.WaitForPendingFinalizers()
                   ProgramDriver.Press(ProgramDriver.Open(Of frm_Group)().cmdBack)
               End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
    End Sub

    ' Group A is Germany (A1), Costa Rica (A2), Poland (A3) and Ecuador (A4); its matches are
    ' 1 (A1-A2), 2 (A3-A4), 17 (A1-A3), 18 (A4-A2), 33 (A4-A1) and 34 (A2-A3).
    <Fact>
    Public Sub PointsRankTheGroupAndHeadToHeadSplitsTeamsLevelOnPoints()
        InNewCup(Sub()
                     ' Teams without a game stay unranked.
                     Save({1, 1, 0})
                     Assert.Equal("-1 ECU,-1 POL,1 GER,2 CRC", Ranks("A"))
                     Save({2, 0, 0})
                     Assert.Equal("1 GER,2 ECU,2 POL,4 CRC", Ranks("A"))
                     ' Germany and Costa Rica end on 6 points; Costa Rica has the better goal
                     ' difference, Germany won their match.
                     Save({17, 0, 1}, {18, 0, 5}, {33, 0, 1}, {34, 1, 0})
                     Assert.Equal("1 GER,2 CRC,3 POL,4 ECU", Ranks("A"))
                     Assert.Equal("GER|ZB", Teams(49))
                     Assert.Equal("SB|CRC", Teams(51))
                 End Sub)
    End Sub

    <Fact>
    Public Sub GoalDifferenceThenGoalsSplitTeamsLevelHeadToHead()
        InNewCup(Sub()
                     ' Germany, Costa Rica and Poland each beat one of the others 1:0, and Ecuador
                     ' by 1:0, 2:0 and 3:1: Germany has the worst goal difference, and of the two
                     ' left Costa Rica won their match.
                     Save({1, 1, 0}, {34, 1, 0}, {17, 0, 1}, {33, 0, 1}, {18, 0, 2}, {2, 3, 1})
                     Assert.Equal("1 CRC,2 POL,3 GER,4 ECU", Ranks("A"))
                     ' Costa Rica and Poland draw 1:1 and beat Ecuador 2:0 and 3:1: the same goal
                     ' difference, Poland scored more.
                     Save({1, 1, 0}, {34, 1, 1}, {17, 1, 0}, {33, 0, 1}, {18, 0, 2}, {2, 3, 1})
                     Assert.Equal("1 GER,2 POL,3 CRC,4 ECU", Ranks("A"))
                     ' Poland and Ecuador draw 1:1 and have the same goal difference; Poland
                     ' scored more. The finished group still fills the round of 16.
                     Save({1, 1, 0}, {2, 1, 1}, {17, 3, 1}, {33, 0, 2}, {18, 0, 1}, {34, 1, 0})
                     Assert.Equal("1 GER,2 CRC,3 POL,4 ECU", Ranks("A"))
                     Assert.Equal("GER|ZB", Teams(49))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ATieNothingSplitsAsksForLotsOnceTheGroupIsComplete()
        Dim tossBefore As String = ""
        ' Costa Rica, Poland and Ecuador draw 0:0 among themselves and lose 0:1 to Germany.
        Dim texts As List(Of String) = InNewCup(Sub()
                                                    Save({1, 1, 0}, {2, 0, 0}, {17, 1, 0}, {18, 0, 0}, {33, 0, 1})
                                                    tossBefore = String.Join(",", Query("SELECT fldTeamID AS v FROM tblToss"))
                                                    Save({34, 0, 0})
                                                    Assert.Equal("CRC 2,ECU 2,POL 2", String.Join(",", Query("SELECT fldTeamID || ' ' || fldCalcRank AS v FROM tblToss WHERE fldYearID = @p0 AND fldGroupID = 'A' ORDER BY fldTeamID", wkCurrCup)))
                                                    ' A result saved again before the lots are drawn asks for them again.
                                                    Save({34, 0, 0})
                                                    Assert.Equal("ZA", Teams(51).Split("|"c)(1))
                                                End Sub, 2)
        Assert.Equal("", tossBefore)
        Assert.Equal({clsLang.getMessage("msgInf_NoSecond_Toss"), clsLang.getMessage("msgInf_NoSecond_Toss")}, texts.ToArray())
    End Sub

    <Fact>
    Public Sub KnockoutWinnersMoveOnAndADrawOrNoResultClearsTheirSlots()
        InNewCup(Sub()
                     SetTeams(49, "GER", "SWE")
                     SetTeams(61, "GER", "ITA")
                     Save({49, 2, 0})
                     Assert.Equal("GER|S50", Teams(57))
                     Save({49, 1, 1})
                     Assert.Equal("S49|S50", Teams(57))
                     ' A semi final sends its loser to the match for third place.
                     Save({61, 0, 2})
                     Assert.Equal("ITA|S62", Teams(64))
                     Assert.Equal("GER|V62", Teams(63))
                     Save({61, -1, -1})
                     Assert.Equal("S61|S62", Teams(64))
                     Assert.Equal("V61|V62", Teams(63))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ThirdPlaceAndFinalFillTheCupOverview()
        Dim placings As New List(Of String)
        InNewCup(Sub()
                     SetTeams(63, "GER", "POR")
                     SetTeams(64, "ITA", "FRA")
                     Save({63, 3, 1}, {64, 1, 2})
                     placings.AddRange(Query("SELECT fldCupWinner || '|' || fldCupSecond || '|' || fldCupThird AS v FROM tblCupInfo WHERE fldCupID = @p0", wkCurrCup))
                     Save({64, -1, -1})
                     placings.AddRange(Query("SELECT fldCupWinner || '|' || fldCupSecond || '|' || fldCupThird AS v FROM tblCupInfo WHERE fldCupID = @p0", wkCurrCup))
                 End Sub)
        Assert.Equal({"France|Italy|Germany", "||Germany"}, placings.ToArray())
    End Sub

    <Fact>
    Public Sub TipsScoreTheExactResultTheOutcomeOrNothing()
        Dim points As New List(Of String)
        InNewCup(Sub()
                     StartJobsTests.Sql("INSERT INTO tblTippSettings (fldYearID, fldName, fldPtsMatch, fldPtsDiff) VALUES (?, 'Tipper', 5, 3)", wkCurrCup)
                     wkTippPlayer = GetTippPlayer()
                     ' Tips for games 1, 2, 3, 4 and 17.
                     For Each tip As Integer() In {({1, 2, 1}), ({2, 3, 1}), ({3, 0, 0}), ({4, 1, 0}), ({17, -1, 0})}
                         StartJobsTests.Sql("INSERT INTO tblTipp (fldYearID, fldName, fldGameID, fldTeam1Tipp, fldTeam2Tipp, fldPoints) VALUES (?, 'Tipper', ?, ?, ?, 0)", wkCurrCup, tip(0), tip(1), tip(2))
                     Next
                     Save({1, 2, 1}, {2, 2, 0}, {3, 1, 1}, {4, 0, 1}, {17, 1, 0})
                     points.AddRange(Query("SELECT fldPoints AS v FROM tblTipp ORDER BY fldGameID"))
                     ' A result taken back scores nothing.
                     Save({1, -1, -1})
                     points.AddRange(Query("SELECT fldPoints AS v FROM tblTipp WHERE fldGameID = 1"))
                 End Sub)
        Assert.Equal({"5", "3", "3", "0", "0", "0"}, points.ToArray())
    End Sub

End Class
