Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test queues steps on a ProgramDriver with OnForm, Answer and Wait, then calls RunProgram;
''' the lambdas run while the program runs, so the values they capture are asserted only after
''' RunProgram returns, along with what the database then holds.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    ' The results, lots and tips entered here are not left to the other tests.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for each test and disposes it after that test, pass or fail,
        ' so every test ends by removing the database.
        ProgramDriver.RemoveDatabase()
    End Sub

    ' Presses a screen's Menu button, then clicks row r of the menu it opens.
    Private Shared Function Menu(Of T As Form)(ByVal d As ProgramDriver, ByVal r As Integer, ByVal button As Func(Of T, Control), ByVal list As Func(Of T, Resco.Controls.AdvancedList)) As ProgramDriver
        ' Both lambdas find the list again through Open(Of T) rather than taking it from f, so the
        ' check and the click act on the form open when the wait comes round; the row is clicked
        ' only once that list is Visible.
        Return d.OnForm(Of T)(Sub(f) ProgramDriver.Press(button(f))).Wait(
            Function() list(ProgramDriver.Open(Of T)()).Visible,
            Sub() ProgramDriver.ClickRow(list(ProgramDriver.Open(Of T)()), r, 40))
    End Function

    Private Shared Function MainMenu(ByVal d As ProgramDriver, ByVal r As Integer) As ProgramDriver
        ' These are the main menu rows used here: 0 opens frm_Info, 1 frm_Overview, 2 the update,
        ' 3 frm_Tipp, 4 frm_Lots and 5 the reset of the cup.
        Return Menu(Of frm_Main)(d, r, Function(f) f.cmdMenu, Function(f) f.advL_MenuSys)
    End Function

    Private Shared Function GroupMenu(ByVal d As ProgramDriver, ByVal r As Integer) As ProgramDriver
        ' These are the group menu rows used here: 0 opens frm_Lots for the group and 1 asks to
        ' reset the group; frm_Group must already be open.
        Return Menu(Of frm_Group)(d, r, Function(f) f.cmdMenu, Function(f) f.advL_MenuSys)
    End Function

    ' A press on a toolbar button where the toolbar draws it.
    Private Shared Sub PressToolbar(ByVal bar As ToolBar, ByVal index As Integer)
        ' The press point is the centre of the button's rectangle, found by integer division: X 24
        ' and width 23 give 24 + 11 = 35.
        Dim r As Drawing.Rectangle = bar.Buttons(index).Rectangle
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each name As String In New String() {"OnMouseDown", "OnMouseUp"}
            ' The non-public OnMouseDown and OnMouseUp are called through reflection, down before
            ' up, so the toolbar handles them as a mouse click on that button.
            GetType(ToolBar).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, New Object() {e})
        Next
    End Sub

    ' A new cup with the given results entered through the program's own UpdateGame: each is
    ' {game, goals 1, goals 2}; group A's games are 1, 2, 17, 18, 33, 34.
    Private Shared Function NewCup(ByVal ParamArray results()() As Integer) As ProgramDriver
        ' The database is removed first so the results go into a fresh one rather than onto those
        ' of an earlier test.
        ProgramDriver.RemoveDatabase()
        Dim d As New ProgramDriver()
        ' The results are saved inside the first step on frm_Main, once the program is running,
        ' and f.LoadCup is called only after all of them are in.
        d.OnForm(Of frm_Main)(Sub(f)
                                  ResultTests.Save(results)
                                  f.LoadCup()
                              End Sub)
        Return d
    End Function

    ' Germany wins group A; Costa Rica, Poland and Ecuador tie on rank 2 in every respect, so
    ' the last result asks for lots.
    Private Shared Function TiedGroupA() As ProgramDriver
        ' The chained Answer(OK) closes the message the last result brings up, so tests built on
        ' this cup begin with no message box open.
        Return NewCup({1, 1, 0}, {2, 0, 0}, {17, 1, 0}, {18, 0, 0}, {33, 0, 1}, {34, 0, 0}).Answer(DialogResult.OK)
    End Function

    <Fact>
    Public Sub InfoScreenRefusesAnEmptyAndAWrongKey()
        ' texts receives, in order, the message of each box that an Answer call closes, for the
        ' last assertion.
        Dim texts As New List(Of String)
        Dim owner As String = "", state As String = "", version As String = "", icons As Integer
        Dim d As New ProgramDriver()
        MainMenu(d, 0)
        d.OnForm(Of frm_Info)(Sub(f)
                                  owner = f.lblOwnerName.Text
                                  state = f.lblLicenseInfo.Text
                                  version = f.lblVersNr.Text
                                  icons = f.tbarMain.ImageList.Images.Count
                                  ' Button 1 pressed with the key field still empty must bring up
                                  ' the no-key message, which the next Answer closes.
                                  PressToolbar(f.tbarMain, 1)
                              End Sub)
        d.Answer(DialogResult.OK, texts)
        d.OnForm(Of frm_Info)(Sub(f)
                                  ' A key in the right shape still fails, as the License stub's
                                  ' Register refuses every key; this brings up the wrong-licence
                                  ' message.
                                  f.dtvLicenseKey.Items("dtvtxtLicenseKey").Text = "1234-5678"
                                  PressToolbar(f.tbarMain, 1)
                              End Sub)
        d.Answer(DialogResult.OK, texts)
        ' Button 0 should close frm_Info; the Wait exits the program only once that form has gone.
        d.OnForm(Of frm_Info)(Sub(f) PressToolbar(f.tbarMain, 0))
        d.Wait(Function() ProgramDriver.Open(Of frm_Info)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        ' The License stub gives Environment.UserName as the owner and is never REGISTERED, hence
        ' the owner and the fill-in-licence text.
        Assert.Equal(Environment.UserName, owner)
        Assert.Equal(clsLang.getMessage("lbl_FillLicense"), state)
        Assert.StartsWith(" Version=1.0.1.0", version)
        Assert.Equal(2, icons)
        Assert.Equal({clsLang.getMessage("msgErr_NoLicenseKey"), clsLang.getMessage("msgErr_WrongLicense")}, texts.ToArray())
    End Sub

    <Fact>
    Public Sub OverviewShowsTheCupAndItsProgress()
        Dim title As String = "", bars As Integer() = Nothing, total As String = ""
        ' Game 1 is among the first 48 games and game 49 is the first of the 16 after them, so
        ' each round bar stands at 1 and the total at 1 + 1 = 2 of 48 + 16 = 64.
        Dim d As ProgramDriver = NewCup({1, 2, 1}, {49, 1, 0})
        MainMenu(d, 1)
        d.OnForm(Of frm_Overview)(Sub(f)
                                      title = f.ladvCups.DataRows(0)(1) & ", " & f.ladvCups.DataRows(0)(3)
                                      bars = {f.prgrBarFirstRound.Value, f.prgrBarFirstRound.Maximum, f.prgrBarLastRound.Value, f.prgrBarLastRound.Maximum, f.prgrBarTotal.Value}
                                      total = f.lbl_TotalGames.Text
                                      ProgramDriver.Press(f.cmdBack)
                                  End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Overview)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal("World Cup 2006, Germany", title)
        Assert.Equal({1, 48, 1, 16, 2}, bars)
        Assert.EndsWith("(2 / 64)", total)
    End Sub

    <Fact>
    Public Sub UpdateIsRefusedInShareware()
        Dim texts As New List(Of String)
        Dim d As New ProgramDriver()
        ' Row 2 is the update; the License stub is never registered, so the shareware message
        ' comes up instead.
        MainMenu(d, 2)
        d.Answer(DialogResult.OK, texts)
        ' The program exits only after that message has been answered and has closed.
        d.Wait(Function() ProgramDriver.MessageBoxForm() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal({clsLang.getMessage("msgInf_NotInShareware")}, texts.ToArray())
    End Sub

    <Fact>
    Public Sub ATipTypedOnThePadIsStoredWithItsPoints()
        Dim settingsShown As Boolean, name As String = "", views As New List(Of Integer), row As String = ""
        Dim d As ProgramDriver = NewCup({1, 2, 1})
        MainMenu(d, 3)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  ' These are read at the first opening of frm_Tipp, when the
                                  ' settings panel is expected to show with the owner's name
                                  ' filled in.
                                  settingsShown = f.pnlSettings.Visible
                                  name = f.dtvTippSettings.Items("txtName").Text
                                  ' Leaving the settings with cmdBack stores them with the 5 and 3
                                  ' points that the tblTippSettings assertion checks.
                                  ProgramDriver.Press(f.cmdBack)
                                  ' The choice rows are clicked 2, 1, 0 and each view's row count
                                  ' is noted, so the finals list is left on row 0's view.
                                  For r As Integer = 2 To 0 Step -1
                                      ProgramDriver.ClickRow(f.ladvChoice, r)
                                      views.Add(f.ladvFinals.DataRows.Count)
                                  Next
                                  ' Row 1 is game 1 under the heading of group A.
                                  ProgramDriver.ClickRow(f.ladvFinals, 1)
                                  ' ButtonEx1 to ButtonEx4 type that digit and ButtonEx10 a 0, as
                                  ' the stored tips show: 1 and 3 are cleared, then 2 goes to team
                                  ' 1 and, after the team-2 label, 1 to team 2, so the tip saved
                                  ' is 2:1.
                                  For Each b As Control In {f.ButtonEx1, f.ButtonEx3, f.cmdClear, f.ButtonEx2, f.lblTeam2Goals, f.ButtonEx1, f.cmdSave}
                                      ProgramDriver.Press(b)
                                  Next
                                  ' Columns 5 and 7 of the row show the tip and its points: 2:1 on
                                  ' a 2:1 result earns the 5 exact-score points.
                                  row = f.ladvFinals.DataRows(1)(5) & "/" & f.ladvFinals.DataRows(1)(7)
                                  ProgramDriver.ClickRow(f.ladvFinals, 1)
                                  ' A digit typed and then cancelled must leave the stored tip at
                                  ' 2:1.
                                  ProgramDriver.Press(f.ButtonEx4)
                                  ProgramDriver.Press(f.cmdCancel)
                                  ProgramDriver.Press(f.cmdBack)
                              End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Tipp)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.True(settingsShown)
        Assert.Equal(Environment.UserName, name)
        Assert.Equal(Environment.UserName, StartJobsTests.Sql("SELECT fldName FROM tblTippSettings WHERE fldPtsMatch = 5 AND fldPtsDiff = 3"))
        ' Knockout stage: 5 headings and 16 games; by group and by match: 8 headings and 48 games.
        Assert.Equal({21, 56, 56}, views.ToArray())
        Assert.Equal("2 : 1/5", row)
        Assert.Equal("2:1:5", StartJobsTests.Sql("SELECT fldTeam1Tipp || ':' || fldTeam2Tipp || ':' || fldPoints FROM tblTipp WHERE fldGameID = 1"))
    End Sub

    <Fact>
    Public Sub ChangedSettingsRescoreTheTipsAndEqualPointsAreRefused()
        Dim texts As New List(Of String), points As Object = Nothing
        Dim score As String = ""
        Dim d As ProgramDriver = NewCup({1, 2, 1}, {2, 1, 1})
        MainMenu(d, 3)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  ProgramDriver.Press(f.cmdBack)
                                  ProgramDriver.ClickRow(f.ladvChoice, 1)
                                  ' Game 1 tipped exactly, game 2 tipped as a draw.
                                  ProgramDriver.ClickRow(f.ladvFinals, 1)
                                  For Each b As Control In {f.ButtonEx2, f.lblTeam2Goals, f.ButtonEx1, f.cmdSave}
                                      ProgramDriver.Press(b)
                                  Next
                                  ProgramDriver.ClickRow(f.ladvFinals, 2)
                                  ' ButtonEx10 on both sides of the team-2 label gives a 0:0 tip.
                                  For Each b As Control In {f.ButtonEx10, f.lblTeam2Goals, f.ButtonEx10, f.cmdSave}
                                      ProgramDriver.Press(b)
                                  Next
                              End Sub)
        ' Menu row 0 of frm_Tipp opens the settings again.
        Menu(Of frm_Tipp)(d, 0, Function(f) f.cmdMenu, Function(f) f.advL_MenuSys)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  ' With the settings open, cmdMenu submits them; 3 exact-score
                                  ' points against difference points still at 3 are refused.
                                  f.dtvTippSettings.Items("txtPtsMatch").Text = "3"
                                  ProgramDriver.Press(f.cmdMenu)
                              End Sub)
        d.Answer(DialogResult.OK, texts)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  f.dtvTippSettings.Items("txtPtsMatch").Text = "4"
                                  f.dtvTippSettings.Items("txtPtsDiff").Text = "2"
                                  ProgramDriver.Press(f.cmdMenu)
                              End Sub)
        d.Answer(DialogResult.OK, texts)
        ' This is read in a step after the 4 and 2 settings were saved and before the next change:
        ' the exact 2:1 earns 4, and the 0:0 tip on a 1:1 draw earns the difference points 2.
        d.OnForm(Of frm_Tipp)(Sub(f) points = StartJobsTests.Sql("SELECT group_concat(fldPoints) FROM (SELECT fldPoints FROM tblTipp ORDER BY fldGameID)"))
        ' A new name, and exact-score points equal to the old tendency points; the name goes back
        ' to the device's owner.
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  f.dtvTippSettings.Items("txtName").Text = "Other"
                                  f.dtvTippSettings.Items("txtPtsMatch").Text = "2"
                                  f.dtvTippSettings.Items("txtPtsDiff").Text = "1"
                                  ProgramDriver.Press(f.cmdMenu)
                              End Sub)
        d.Answer(DialogResult.OK, texts)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  ' Two tips count in stage 1, worth 2 + 1 = 3 points under the
                                  ' last settings.
                                  score = f.dtvScore.Items("txtStage1Count").Text & "/" & f.dtvScore.Items("txtPtsTotal").Text
                                  ProgramDriver.Press(f.cmdBack)
                                  ' Two cmdBack presses follow; the Wait below expects frm_Tipp to
                                  ' be closed after them.
                                  ProgramDriver.Press(f.cmdBack)
                              End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Tipp)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal({clsLang.getMessage("msgErr_PointsNotEqual"), clsLang.getMessage("msgInf_SettingsSaved"), clsLang.getMessage("msgInf_SettingsSaved")}, texts.ToArray())
        Assert.Equal("4,2", points)
        ' Both tips carry the owner's name, not "Other", and were rescored to 2 and 1.
        Assert.Equal(Environment.UserName & ":2," & Environment.UserName & ":1", StartJobsTests.Sql("SELECT group_concat(fldName || ':' || fldPoints) FROM (SELECT fldName, fldPoints FROM tblTipp ORDER BY fldGameID)"))
        Assert.Equal("2/3", score)
    End Sub

    ' Lots for tied teams: rank cells 4 to 7 stand for ranks 1 to 4.
    Private Shared Sub ChooseRank(ByVal f As frm_Lots, ByVal row As Integer, ByVal rank As Integer)
        ' Rank 4 picks cell template 7 of template 2, and the click lands 5 pixels right of and
        ' below that cell's top left corner.
        Dim cell As Drawing.Rectangle = f.ladvCups.Templates(2).CellTemplates(rank + 3).Bounds
        ProgramDriver.ClickRow(f.ladvCups, row, cell.X + 5, cell.Y + 5)
    End Sub

    <Fact>
    Public Sub LotsRankTheTiedTeamsOnlyFromTheirCalculatedRankOn()
        Dim rows As Integer
        Dim d As ProgramDriver = TiedGroupA()
        MainMenu(d, 4)
        d.OnForm(Of frm_Lots)(Sub(f)
                                  rows = f.ladvCups.DataRows.Count
                                  ChooseRank(f, 1, 4)
                                  ' Rank 1 is not open to teams tied on rank 2: the row keeps 4.
                                  ChooseRank(f, 1, 1)
                                  ' Only two of the three tied teams get a rank; the group A
                                  ' assertion expects the third to end on 2, the rank left over
                                  ' beside Germany's 1.
                                  ChooseRank(f, 2, 3)
                                  ProgramDriver.Press(f.cmdSave)
                              End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Lots)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal(4, rows)
        ' The team with the lowest fldGroupNumber in tblToss is taken to be the one on row 1,
        ' which was given rank 4.
        Dim first As String = StartJobsTests.Sql("SELECT fldTeamID FROM tblToss ORDER BY fldGroupNumber LIMIT 1")
        Assert.Equal(4L, StartJobsTests.Sql("SELECT fldGroupRank FROM tblToss WHERE fldTeamID = ?", first))
        Assert.Equal(4L, StartJobsTests.Sql("SELECT fldGroupRank FROM tblGroups WHERE fldTeamID = ?", first))
        Assert.Equal("1,2,3,4", StartJobsTests.Sql("SELECT group_concat(fldGroupRank) FROM (SELECT fldGroupRank FROM tblGroups WHERE fldGroupID = 'A' ORDER BY fldGroupRank)"))
    End Sub

    <Fact>
    Public Sub LotsKeepATeamToTheRanksItIsLevelOn()
        ' Germany and Costa Rica, and Poland and Ecuador, are level in every respect: once the lots
        ' for rank 1 are in, those for rank 3 are asked for.
        Dim d As ProgramDriver = NewCup({1, 0, 0}, {2, 0, 0}, {17, 1, 0}, {33, 0, 1}, {18, 0, 1}, {34, 1, 0}).Answer(DialogResult.OK)
        d.OnForm(Of frm_Main)(Sub(f)
                                  ' CRC's rank 2 is written straight into tblToss, putting in the
                                  ' rank 1 lots without the lots screen; game 34 is then saved
                                  ' again with the same 1:0 so the program looks at the group
                                  ' anew.
                                  StartJobsTests.Sql("UPDATE tblToss SET fldGroupRank = 2 WHERE fldTeamID = 'CRC'")
                                  ResultTests.Save({34, 1, 0})
                              End Sub)
        ' This closes the message that the second saving brings up.
        d.Answer(DialogResult.OK)
        MainMenu(d, 4)
        d.OnForm(Of frm_Lots)(Sub(f)
                                  Assert.Equal(5, f.ladvCups.DataRows.Count)
                                  ' Rank 3 is not open to Germany, level on rank 1 only.
                                  Dim germany As Integer = f.ladvCups.DataRows.ToList().FindIndex(Function(r) "GER".Equals(r(8)))
                                  ChooseRank(f, germany, 3)
                                  ProgramDriver.Press(f.cmdSave)
                              End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Lots)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        ' Germany keeps rank 1, so the rank 3 click was not taken.
        Assert.Equal(1L, StartJobsTests.Sql("SELECT fldGroupRank FROM tblToss WHERE fldTeamID = 'GER'"))
    End Sub

    <Fact>
    Public Sub GroupLotsRankTheGroupAgain()
        Dim after As String = ""
        Dim d As ProgramDriver = TiedGroupA()
        ' Shortcut 0 of menu bar 0 opens frm_Group, whose menu row 0 opens the lots screen.
        d.OnForm(Of frm_Main)(Sub(f) ProgramDriver.ClickShortcut(f.menBar, 0, 0))
        GroupMenu(d, 0)
        d.OnForm(Of frm_Lots)(Sub(f)
                                  ChooseRank(f, 1, 4)
                                  ChooseRank(f, 2, 2)
                                  ChooseRank(f, 3, 3)
                                  ProgramDriver.Press(f.cmdSave)
                              End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Lots)() Is Nothing,
               Sub()
                   Dim g As frm_Group = ProgramDriver.Open(Of frm_Group)()
                   ' This is read once frm_Lots has closed; the assertion expects row 3, column 0
                   ' to name the team that was given rank 4.
                   after = g.ladvGroupOverview.DataRows(3)(0)
                   ProgramDriver.Press(g.cmdBack)
               End Sub)
        d.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Dim last As String = StartJobsTests.Sql("SELECT fldTeamID FROM tblToss WHERE fldGroupRank = 4")
        Assert.Equal(GetTeamName(last), after)
    End Sub

    Private Shared Function Count(ByVal where As String) As Long
        ' The where text follows FROM as it stands, so it holds the table and any WHERE clause:
        ' "tblToss" alone counts every row.
        Return StartJobsTests.Sql("SELECT COUNT(*) FROM " & where)
    End Function

    ' Tips 1:0 for game 1 on the tips screen (opened from the main menu) and closes it.
    Private Shared Sub TipGameOne(ByVal d As ProgramDriver)
        MainMenu(d, 3)
        d.OnForm(Of frm_Tipp)(Sub(f)
                                  ProgramDriver.Press(f.cmdBack)
                                  ProgramDriver.ClickRow(f.ladvChoice, 1)
                                  ProgramDriver.ClickRow(f.ladvFinals, 1)
                                  ' This types 1 for team 1 and, after the team-2 label, 0 for
                                  ' team 2, then saves and closes frm_Tipp.
                                  For Each b As Control In {f.ButtonEx1, f.lblTeam2Goals, f.ButtonEx10, f.cmdSave, f.cmdBack}
                                      ProgramDriver.Press(b)
                                  Next
                              End Sub)
        ' The empty step only holds back the test's later steps until frm_Tipp has closed.
        d.Wait(Function() ProgramDriver.Open(Of frm_Tipp)() Is Nothing, Sub() Return)
    End Sub

    <Fact>
    Public Sub ResetGroupClearsTheGroupAndZeroesItsTips()
        Dim texts As New List(Of String)
        Dim d As ProgramDriver = TiedGroupA()
        TipGameOne(d)
        d.OnForm(Of frm_Main)(Sub(f)
                                  ' A round of 16 match of another stored cup keeps its teams.
                                  StartJobsTests.Sql("INSERT INTO tblGames (fldYearID, fldGameID, fldGameType, fldGameDate, fldGameStadium, fldTeam1Type, fldTeam1ID, fldTeam2Type, fldTeam2ID) VALUES ('WC2010', 49, '8F', '2010-06-26', 'X', 'SA', 'URU', 'ZB', 'KOR')")
                                  ' This opens frm_Group from the main screen's shortcut, as
                                  ' GroupMenu needs.
                                  ProgramDriver.ClickShortcut(f.menBar, 0, 0)
                              End Sub)
        GroupMenu(d, 1)
        ' Yes resets the group; No to the tips question keeps the tip, whose points the assertions
        ' expect at 0 (1:0:0).
        d.Answer(DialogResult.Yes, texts)
        d.Answer(DialogResult.No, texts)
        d.Wait(Function() ProgramDriver.MessageBoxForm() Is Nothing, Sub() ProgramDriver.Press(ProgramDriver.Open(Of frm_Group)().cmdBack))
        d.Wait(Function() ProgramDriver.Open(Of frm_Group)() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal({clsLang.getMessage("msgQ_ResetGroup"), clsLang.getMessage("msgQ_RestTipps")}, texts.ToArray())
        Assert.Equal(0L, Count("tblGames WHERE fldGameType = 'AGroup' AND NOT fldTeam1Goals = -1"))
        Assert.Equal(0L, Count("tblGroups WHERE fldGroupID = 'A' AND NOT fldPoints = -1"))
        ' The count has no WHERE, so every lot in tblToss must be gone.
        Assert.Equal(0L, Count("tblToss"))
        Assert.Equal("1:0:0", StartJobsTests.Sql("SELECT fldTeam1Tipp || ':' || fldTeam2Tipp || ':' || fldPoints FROM tblTipp"))
        ' The WC2010 game inserted above keeps URU, so the group reset leaves that other cup's
        ' games alone.
        Assert.Equal("URU", StartJobsTests.Sql("SELECT fldTeam1ID FROM tblGames WHERE fldYearID = 'WC2010'"))
    End Sub

    <Fact>
    Public Sub ResetCupClearsResultsLotsAndTips()
        Dim texts As New List(Of String)
        Dim d As ProgramDriver = TiedGroupA()
        TipGameOne(d)
        MainMenu(d, 5)
        ' Yes resets the cup, and Yes to the tips question removes the tips outright, where No in
        ' the group test only zeroed their points.
        d.Answer(DialogResult.Yes, texts)
        d.Answer(DialogResult.Yes, texts)
        d.Wait(Function() ProgramDriver.MessageBoxForm() Is Nothing, Sub() ProgramDriver.Press(frmMain.cmdExit))
        d.RunProgram()
        Assert.Equal({clsLang.getMessage("msgQ_ResetCup"), clsLang.getMessage("msgQ_RestTipps")}, texts.ToArray())
        ' The last count checks that every 8F game's fldTeam1ID is back to its fldTeam1Type.
        Assert.Equal({0L, 0L, 0L, 0L, 0L}, {Count("tblGames WHERE NOT fldTeam1Goals = -1"), Count("tblGroups WHERE NOT fldPoints = -1"),
                     Count("tblToss"), Count("tblTipp"), Count("tblGames WHERE fldGameType = '8F' AND NOT fldTeam1ID = fldTeam1Type")})
        Assert.Equal(9L, Count("tblShortCuts WHERE fldRegisterID = (SELECT fldRegisterID FROM tblRegisters WHERE fldRegisterTag = '8F')"))
    End Sub

End Class
