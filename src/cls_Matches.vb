' Stores a match result in the cup database and carries it forward: group games rebuild the group
' table and its ranks, knockout wins move teams into the placeholder slots of later games, and
' level or cleared knockout results restore those placeholders. UpdateGame writes the goals first,
' dispatches through GetGameEnumType to CalcRank, UpdateFinals or ClearGames, then rescores the
' current tip player's prediction for the game. CalcRank breaks ties at ranks 1 to 3 with
' GetDirectTable, GetGrpTableDiff and stored toss rows and, once the group is complete, fills the
' knockout slots. Shortcut captions are refreshed through UpdateRegisters, and all methods share
' the fields ssql, cmdIns, cmdRead and dr.
Option Explicit On 

''' <summary>
''' All work runs on clsDBase.conDatabase and is scoped to the cup held in the global wkCurrCup; the
''' SELECT, UPDATE and DELETE statements restrict themselves to that cup through fldYearID or
''' fldCupID.
''' </summary>
Public Class cls_Matches

  'Internal Database properties
    '----------------------------
  Private ssql As String
  ''' <summary>
  ''' ssql, cmdIns, cmdRead and dr are shared scratch state that every method reassigns, and nested
  ''' calls such as CalcRank inside UpdateGame replace what the caller set, so no method can rely on
  ''' them keeping their value across a call into another method of this class.
  ''' </summary>
  Private cmdIns As SqlServerCe.SqlCeCommand
  Private cmdRead As SqlServerCe.SqlCeCommand
  ''' <summary>
  ''' dr is the shared reader; GetDirectTable, GetGrpTableDiff, FillRoundsOfSixteen and
  ''' UpdateRegisters each open a new reader into it, so a caller's reader in dr has to be closed
  ''' before such a call, as CalcRank does before its tie-breaking loops.
  ''' </summary>
  Private dr As SqlServerCe.SqlCeDataReader

  ''' <summary>
  ''' Stages a game can belong to; GetGameEnumType derives the stage from the stored game-type code,
  ''' and GroupGame is the fallback for any code it does not list.
  ''' </summary>
  Public Enum GameType
      GroupGame
      RSixteen
      QuarterFinals
      SemiFinals
      ThirdPlace
      Final
  End Enum


  ''' <summary>
  ''' Maps the game-type code by exact match on five codes ("Fin", "3rd", "2F", "4F", "8F");
  ''' anything else, an empty string included, returns GroupGame. Callers therefore handle every
  ''' unrecognised code as a group game, and CalcRank then takes the code's first character as the
  ''' group ID.
  ''' </summary>
  Public Function GetGameEnumType(ByVal sGameType As String) As GameType
      Select Case sGameType
          Case "Fin"
              Return GameType.Final
          Case "3rd"
              Return GameType.ThirdPlace
          Case "2F"
              Return GameType.SemiFinals
          Case "4F"
              Return GameType.QuarterFinals
          Case "8F"
              Return GameType.RSixteen
          Case Else
              Return GameType.GroupGame
      End Select
  End Function

  ''' <summary>
  ''' Saves the score of one game and returns whether the follow-up step succeeded: the result of
  ''' CalcRank for group games, of UpdateFinals for decided knockout games, or of ClearGames for
  ''' level ones. The tip rescoring at the end does not change the return value. Goals of -1 mean
  ''' not played; passing -1 for both teams stores a cleared result, which a knockout game treats as
  ''' level and the tip scoring turns into 0 points.
  ''' </summary>
  Public Function UpdateGame(ByVal sGameType As String, ByVal GameID As Integer, ByVal Team1ID As String, ByVal Team1Goals As Integer, ByVal Team2ID As String, ByVal Team2Goals As Integer) As Boolean

    Dim iPoints As Integer
    Dim iPtsDiff As Integer
    Dim iPtsMatch As Integer
    Dim iTipp1 As Integer
    Dim iTipp2 As Integer
    Dim iGoals1 As Integer
    Dim iGoals2 As Integer

    'First Save
    ssql = "UPDATE tblGames SET fldTeam1Goals = " & Team1Goals
    ssql = ssql & ", fldTeam2Goals = " & Team2Goals
    ssql = ssql & " WHERE fldGameID = " & GameID
    ssql = ssql & " AND fldYearID = '" & wkCurrCup & "'"
    ' The goals are written first because CalcRank and its helpers read results back from
    ' tblGames, so the recalculation has to see this game's new score.
    cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    cmdIns.ExecuteNonQuery()

    'Update Tables
    Select Case GetGameEnumType(sGameType)
      ' A group game needs the whole group recalculated, since one result can change the points,
      ' ranks and tie-breaks of every team in the group.
      Case GameType.GroupGame
        If CalcRank(sGameType) Then
          UpdateGame = True
        Else
          UpdateGame = False
        End If
      Case Else
        ' In knockout games the higher score decides who advances. Example: 2:1 passes Team1ID as
        ' winner and Team2ID as loser to UpdateFinals, while 1:3 swaps the two.
        If Team1Goals > Team2Goals Then
          If UpdateFinals(sGameType, GameID, Team1ID, Team2ID) Then
            UpdateGame = True
          Else
            UpdateGame = False
          End If
        ElseIf Team1Goals < Team2Goals Then
          If UpdateFinals(sGameType, GameID, Team2ID, Team1ID) Then
            UpdateGame = True
          Else
            UpdateGame = False
          End If
        Else
          ' Equal goals, the cleared -1:-1 included, leave no winner, so ClearGames puts the
          ' placeholder IDs back into the games this one feeds and clears any cup placings it had
          ' written.
          If ClearGames(GameID, sGameType) Then
            UpdateGame = True
          Else
            UpdateGame = False
          End If
        End If

    End Select

    'Calculate the points of the tips for this game
    ssql = "SELECT * FROM tblTipp WHERE fldYearID = '"
    ssql = ssql & wkCurrCup & "' AND fldName = '"
    ssql = ssql & wkTippPlayer.Replace("'", "''") & "' AND fldGameID = "
    ssql &= GameID
    ' cmdIns still holds a command on clsDBase.conDatabase, either the one created above or the
    ' last one a callee assigned, and it is reused here by replacing its text.
    cmdIns.CommandText = ssql
    dr = cmdIns.ExecuteReader()
    ' Each tip row of this player, cup and game is scored; the point values are fetched from
    ' tblTippSettings inside the loop, once per row.
    While dr.Read
      ssql = "SELECT fldPtsMatch FROM tblTippSettings WHERE fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldName = '"
      ssql = ssql & wkTippPlayer.Replace("'", "''") & "'"
      cmdIns.CommandText = ssql
      ' ExecuteScalar returns an Object that is converted to Integer; when the player has no
      ' settings row it returns Nothing, which converts to 0, so the tip then scores 0 whatever it
      ' predicted.
      iPtsMatch = cmdIns.ExecuteScalar
      ssql = "SELECT fldPtsDiff FROM tblTippSettings WHERE fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldName = '"
      ssql = ssql & wkTippPlayer.Replace("'", "''") & "'"
      cmdIns.CommandText = ssql
      iPtsDiff = cmdIns.ExecuteScalar
      ' The predicted goals come from the tip row; -1 in either column makes the tip score 0
      ' below.
      iTipp1 = dr("fldTeam1Tipp")
      iTipp2 = dr("fldTeam2Tipp")
      iPoints = 0
      iGoals1 = Team1Goals
      iGoals2 = Team2Goals
      ' Both the tip and the result must be real scores, not -1. An exact score gives fldPtsMatch,
      ' the same outcome (both team 1 wins, both team 2 wins, or both draws) gives fldPtsDiff,
      ' anything else 0. Example with fldPtsMatch 3, fldPtsDiff 1 and a result of 2:1: tip 2:1
      ' gives 3, tip 1:0 gives 1, tip 0:0 or 1:2 gives 0, and a tip of -1 gives 0.
      If Not (iTipp1 = -1 Or iTipp2 = -1) Then
        If Not (iGoals1 = -1 Or iGoals2 = -1) Then
          If iGoals1 = iTipp1 And iGoals2 = iTipp2 Then
            iPoints = iPtsMatch
          ElseIf iGoals1 > iGoals2 And iTipp1 > iTipp2 Then
            iPoints = iPtsDiff
          ElseIf iGoals1 < iGoals2 And iTipp1 < iTipp2 Then
            iPoints = iPtsDiff
          ElseIf iGoals1 = iGoals2 And iTipp1 = iTipp2 Then
            iPoints = iPtsDiff
          End If
        End If
      End If
      ' The computed points, 0 included, are written for every tip row, so re-saving a result or
      ' clearing it to -1 overwrites the points stored earlier for this player and game.
      ssql = "UPDATE tblTipp SET fldPoints = "
      ssql = ssql & iPoints & " WHERE fldName = '"
      ssql = ssql & wkTippPlayer.Replace("'", "''") & "' AND fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldGameID = "
      ssql &= GameID
      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      cmdIns.ExecuteNonQuery()
    End While
    dr.Close()
    dr.Dispose()

  End Function


  ''' <summary>
  ''' Recalculates the group whose ID is the first character of sGameType: it resets the slots the
  ''' group feeds, rebuilds each team's games, wins, draws, losses, goals and points, ranks by
  ''' points, then breaks ties at ranks 1, 2 and 3 in that order, because resolving rank 1 can push
  ''' teams down into ranks 2 and 3. sGameType must be non-empty, since Substring(0, 1) throws on an
  ''' empty string. Every return is True except when FillRoundsOfSixteen reports False.
  ''' </summary>
  Public Function CalcRank(ByVal sGameType As String) As Boolean

    Dim cmdDirGroups As SqlServerCe.SqlCeCommand
    Dim drDirGroups As SqlServerCe.SqlCeDataReader

    Dim cmdGroups As SqlServerCe.SqlCeCommand

    Dim drGames As SqlServerCe.SqlCeDataReader
    Dim iGoalsShot As Integer
    Dim iGroupGames As Integer
    Dim iPlayedGames As Integer
    Dim iTeamCount As Integer = 0
    Dim bIsDoneAll As Boolean

    Dim iGameCount As Integer
    Dim iGroupPoints As Integer
    Dim iWon As Integer
    Dim iLost As Integer
    Dim iDrawn As Integer
    Dim iGoalsGot As Integer
    Dim iRank As Integer

    Dim iPoints As Integer

    'Cleaning first for all subsequent games
    'First Saving
    ssql = "UPDATE tblGames SET fldTeam1ID = fldTeam1Type WHERE (fldTeam1Type = '"
    ' Slots typed "S" plus the group ID or "Z" plus the group ID get their team ID set back to the
    ' type text; for group "A" that is "SA" and "ZA". Resetting first means a changed result that
    ' reopens a finished group also removes teams already placed in later games, and
    ' FillRoundsOfSixteen refills them only when the group is complete again.
    ssql = ssql & "S" & sGameType.Substring(0, 1) & "' OR fldTeam1Type = '"
    ssql = ssql & "Z" & sGameType.Substring(0, 1) & "') AND fldYearID = '"
    ssql = ssql & wkCurrCup & "'"
    cmdDirGroups = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    cmdDirGroups.ExecuteNonQuery()

    ssql = "UPDATE tblGames SET fldTeam2ID = fldTeam2Type WHERE (fldTeam2Type = '"
    ' Same reset for the second team slot, because a placeholder may sit on either side of a later
    ' game.
    ssql = ssql & "S" & sGameType.Substring(0, 1) & "' OR fldTeam2Type = '"
    ssql = ssql & "Z" & sGameType.Substring(0, 1) & "') AND fldYearID = '"
    ssql = ssql & wkCurrCup & "'"
    cmdDirGroups = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    cmdDirGroups.ExecuteNonQuery()


    'Erst alle Gruppen zählen, die Vorrunde schon beendet sind
    ssql = "SELECT * FROM tblGroups WHERE fldGroupID = '" & sGameType.Substring(0, 1) & "'"
    ssql = ssql & " AND fldYearID = '" & wkCurrCup & "'"
    ' One pass per team row of the group; its games of this sGameType are re-read and the totals
    ' in tblGroups rebuilt from scratch, so the stored table never depends on earlier increments.
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    dr = cmdRead.ExecuteReader()

    ' iTeamCount counts the team rows of the group and feeds the round-robin count below.
    iTeamCount = 0
    While dr.Read
      ' Every total starts at -1 and becomes 0 only when the team's first played game is found. A
      ' team without a played game therefore stores -1 in all seven columns, which keeps it out of
      ' the points ranking (fldGameCount > 0) and gets it rank -1 (fldGameCount < 0).
      iGameCount = -1
      iGroupPoints = -1
      iWon = -1
      iDrawn = -1
      iLost = -1
      iGoalsShot = -1
      iGoalsGot = -1
      'Spiele auslesen um die Anzahl der gespielten Spiele festzustellen
      ssql = "SELECT * FROM tblGames WHERE fldGameType = '" & sGameType
      ssql = ssql & "' AND fldYearID = '" & wkCurrCup
      ' The team's games are found through its fldGroupNumber appearing in fldTeam1Type or
      ' fldTeam2Type, not through its team ID.
      ssql = ssql & "' AND (fldTeam1Type = '" & dr("fldGroupNumber")
      ssql = ssql & "' OR fldTeam2Type = '" & dr("fldGroupNumber") & "')"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      ' A separate reader, drGames, is needed because dr is still open on the team rows of the
      ' outer loop.
      drGames = cmdRead.ExecuteReader()
      While drGames.Read
        ' Not binds looser than =, so each test reads Not (goals = -1): a game counts as played
        ' when either goal value is not -1.
        If Not drGames("fldTeam1Goals") = -1 Or Not drGames("fldTeam2Goals") = -1 Then
          If iGameCount = -1 Then iGameCount = 0
          If iGroupPoints = -1 Then iGroupPoints = 0
          If iWon = -1 Then iWon = 0
          If iLost = -1 Then iLost = 0
          If iDrawn = -1 Then iDrawn = 0
          If iGoalsShot = -1 Then iGoalsShot = 0
          If iGoalsGot = -1 Then iGoalsGot = 0
          iGameCount += 1
          ' The team's side decides which goal columns are its own; goals shot and got are added
          ' for every played game, points only for a draw (1) or a win (3). Example: as team 1
          ' winning 2:0 the team gets 3 points, won 1, shot 2, got 0; as team 2 of that game it
          ' would get 0 points, lost 1, shot 0, got 2.
          If drGames("fldTeam1Type") = dr("fldGroupNumber") Then
            If drGames("fldTeam1Goals") = drGames("fldTeam2Goals") Then
              iGroupPoints += 1
              iDrawn += 1
              iGoalsShot += drGames("fldTeam1Goals")
              iGoalsGot += drGames("fldTeam2Goals")
            ElseIf drGames("fldTeam1Goals") > drGames("fldTeam2Goals") Then
              iGroupPoints += 3
              iWon += 1
              iGoalsShot += drGames("fldTeam1Goals")
              iGoalsGot += drGames("fldTeam2Goals")
            Else
              iLost += 1
              iGoalsShot += drGames("fldTeam1Goals")
              iGoalsGot += drGames("fldTeam2Goals")
            End If
          Else
            If drGames("fldTeam2Goals") = drGames("fldTeam1Goals") Then
              iGroupPoints += 1
              iDrawn += 1
              iGoalsShot += drGames("fldTeam2Goals")
              iGoalsGot += drGames("fldTeam1Goals")
            ElseIf drGames("fldTeam2Goals") > drGames("fldTeam1Goals") Then
              iGroupPoints += 3
              iWon += 1
              iGoalsShot += drGames("fldTeam2Goals")
              iGoalsGot += drGames("fldTeam1Goals")
            Else
              iLost += 1
              iGoalsShot += drGames("fldTeam2Goals")
              iGoalsGot += drGames("fldTeam1Goals")
            End If
          End If
        End If

      End While
      drGames.Close()
      drGames.Dispose()

      ' Totals are written even while still -1, and the row is chosen by fldGroupNumber and the
      ' cup year alone, the same key the games were matched on.
      ssql = "UPDATE tblGroups SET "
      ssql = ssql & "fldGameCount = " & iGameCount
      ssql = ssql & ", fldPoints = " & iGroupPoints
      ssql = ssql & ", fldWon = " & iWon
      ssql = ssql & ", fldDrawn = " & iDrawn
      ssql = ssql & ", fldLost = " & iLost
      ssql = ssql & ", fldGoalsShot = " & iGoalsShot
      ssql = ssql & ", fldGoalsGot = " & iGoalsGot
      ssql = ssql & " WHERE fldYearID = '" & wkCurrCup
      ssql = ssql & "' AND fldGroupNumber = '" & dr("fldGroupNumber") & "'"
      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      cmdIns.ExecuteNonQuery()


      iTeamCount = iTeamCount + 1

    End While
    dr.Close()
    dr.Dispose()


    'Compute Rankings of the played games
    '-------------------------------------------
    Dim iNoEqual As Integer
    ' iPoints holds the previous row's points, iRank the position in the sorted list and iNoEqual
    ' the rank actually stored, which stays unchanged across equal points so level teams share a
    ' rank.
    iPoints = 0
    iRank = 0
    iNoEqual = 1


    'Rangierung der Punkte in der Vorrundengruppe
    ssql = "SELECT fldPoints, fldGroupNumber FROM tblGroups WHERE fldGroupID = '" & sGameType.Substring(0, 1)
    ssql = ssql & "' AND fldGameCount > 0 AND fldYearID = '"
    ssql = ssql & wkCurrCup & "' ORDER BY fldPoints DESC"
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    dr = cmdRead.ExecuteReader()
    ' Standard competition ranking over teams with played games, best points first. Example with
    ' points 7, 7, 4, 1: ranks 1, 1, 3, 4. A first team with 0 points matches the initial iPoints
    ' of 0 and still gets rank 1, since iNoEqual starts at 1.
    While dr.Read()
      'check if Points equal the previous values
      If iPoints = dr("fldPoints") Then
        iRank = iRank + 1
        iNoEqual = iNoEqual           'Platzziffer unverändert lassen
      Else
        iRank = iRank + 1
        iNoEqual = iRank
      End If
      iPoints = dr("fldPoints")
      'Save Rank
      ssql = "UPDATE tblGroups SET fldGroupRank = " & iNoEqual & " WHERE fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldGroupNumber = '" & dr("fldGroupNumber") & "'"
      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      cmdIns.ExecuteNonQuery()
    End While

    ' Teams that have not played yet are set to rank -1, so a rank left from an earlier
    ' calculation does not stay on them.
    ssql = "UPDATE tblGroups SET fldGroupRank = -1 WHERE fldYearID = '"
    ssql = ssql & wkCurrCup & "' AND fldGameCount < 0 AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
    cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    cmdIns.ExecuteNonQuery()
    dr.Close()
    dr.Dispose()


    ssql = "SELECT COUNT(*) FROM tblGames WHERE fldGameType = '"
    ssql = ssql & sGameType & "' AND fldYearID = '" & wkCurrCup & "' AND NOT fldTeam1Goals = -1"
    ' The count of played games is prepared here and executed only after the round-robin total
    ' below is known.
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    ' iGroupGames ends as the number of round-robin games among the group's teams, (n-1) + (n-2) +
    ' ... + 1. For example, 4 teams give 3 + 2 + 1 = 6. It starts from its default of 0 and
    ' expects at least one team row for the group.
    iTeamCount = iTeamCount - 1
    While Not iTeamCount = 0

      iGroupGames = iGroupGames + iTeamCount
      iTeamCount = iTeamCount - 1

    End While

    ' The group counts as finished (bIsDoneAll) only when the played games equal that round-robin
    ' count. Played games are those of the group's own type (e.g. "FGroup", not the final "Fin")
    ' whose fldTeam1Goals is not -1. Both the coin toss and the filling of the round of sixteen
    ' wait for this.
    iPlayedGames = cmdRead.ExecuteScalar
    If iPlayedGames = iGroupGames Then
      bIsDoneAll = True
    Else
      bIsDoneAll = False
    End If

    'Rangierung checken
    'Rangierung der Beteiligter feststellen

    If iPlayedGames > 1 Then
      '1. Platz ist von mehr als einer Gruppe belegt. Daher gilt die direkte Wertung, 
      '             Direkter Vergleich paarweise!!!
      'Check RCount first
      ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Dim RCount As Integer
      ' RCount is the number of teams that currently share rank 1 in this group.
      RCount = cmdRead.ExecuteScalar
      ' Tie-break chain for teams level on rank 1, each step taken only if the previous one left
      ' the same number on rank 1: head-to-head points, head-to-head goal difference, head-to-head
      ' goals, overall goal difference, overall goals, then stored toss ranks. When a step moves
      ' some teams off rank 1 but more than one remains, RCount is refreshed and the loop restarts
      ' from head-to-head points among the teams still on rank 1.
      If RCount > 1 Then
        While RCount > 1        'Solange multiple set ohne einen entscheidenden Sieger
          'Daten zurücksetzen 
          Dim tblDirRanking As DataTable
          Dim dvDirRanking As DataView
          Dim ii As Integer

          ' GetDirectTable rebuilds the mini table from only the teams now on rank 1, counting
          ' just the games played among them.
          tblDirRanking = GetDirectTable(1, sGameType)
          iNoEqual = 1
          dvDirRanking = New DataView
          dvDirRanking.Table = tblDirRanking
          dvDirRanking.Sort = "fldPoints DESC"
          ii = dvDirRanking.Count - 1
          ' -1 is below any points value, so the first row always starts a new rank, and iRank 0
          ' with iNoEqual 1 makes that first rank 1.
          iPoints = -1
          iRank = 0
          ' The end value of For ii = 0 To ii is evaluated once before the loop begins, so the
          ' loop runs over indexes 0 to Count - 1; with an empty view the end value is -1 and the
          ' body does not run.
          For ii = 0 To ii
            If iPoints = dvDirRanking(ii).Item("fldPoints") Then
              iRank = iRank + 1
              iNoEqual = iNoEqual
            Else
              iRank = iRank + 1
              iNoEqual = iRank
            End If
            iPoints = dvDirRanking(ii).Item("fldPoints")
            'Update Table Groups with DirectRanks
            dvDirRanking(ii).Item("fldDirRank") = iNoEqual
            ' Each new rank goes straight into tblGroups, matched on team ID and cup year, so the
            ' recount below sees it.
            ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            cmdRead.ExecuteNonQuery()

          Next


          'Check Count of Ranked 1
          ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
          ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
          cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
          ' Both counts are compared as text. An unchanged count means every tied team is still on
          ' rank 1 and this criterion separated no one, so the next criterion is tried.
          If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
            'Die Gruppenmitglieder gleich viele Punkte haben. Nun erfolgt die Entscheidung 
            'durch die direkte Differenz

            iNoEqual = 1
            '#2
            dvDirRanking.Sort = "fldDirDiff DESC"
            ii = dvDirRanking.Count - 1
            ' -300 is a starting value below any reachable goal difference or goal total, so the
            ' first row starts a new rank.
            iPoints = -300
            iRank = 0
            '##2
            For ii = 0 To ii
              If iPoints = dvDirRanking(ii).Item("fldDirDiff") Then
                iRank = iRank + 1
                iNoEqual = iNoEqual
              Else
                iRank = iRank + 1
                iNoEqual = iRank
              End If
              iPoints = dvDirRanking(ii).Item("fldDirDiff")
              'Update Table Groups with DirectRanks
              dvDirRanking(ii).Item("fldDirRank") = iNoEqual
              ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              cmdRead.ExecuteNonQuery()

            Next


            'Check Count of Ranked 1
            ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
              iNoEqual = 1
              '#3
              dvDirRanking.Sort = "fldGShot DESC"
              ii = dvDirRanking.Count - 1
              iPoints = -300
              iRank = 0
              For ii = 0 To ii
                If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                  iRank = iRank + 1
                  iNoEqual = iNoEqual
                Else
                  iRank = iRank + 1
                  iNoEqual = iRank
                End If
                iPoints = dvDirRanking(ii).Item("fldGShot")
                'Update Table Groups with DirectRanks
                dvDirRanking(ii).Item("fldDirRank") = iNoEqual
                ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                cmdRead.ExecuteNonQuery()
              Next


              'Check Count of Ranked 1
              ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                'Führen der Gruppenmitglieder erfolgt durch Abgleich mit der Gesamttabelle
                tblDirRanking = GetGrpTableDiff(1, sGameType)
                iNoEqual = 1
                dvDirRanking = New DataView
                dvDirRanking.Table = tblDirRanking
                '#4
                dvDirRanking.Sort = "fldDiff DESC"
                ii = dvDirRanking.Count - 1
                iPoints = -300
                iRank = 0
                For ii = 0 To ii
                  If iPoints = dvDirRanking(ii).Item("fldDiff") Then
                    iRank = iRank + 1
                    iNoEqual = iNoEqual
                  Else
                    iRank = iRank + 1
                    iNoEqual = iRank
                  End If
                  iPoints = dvDirRanking(ii).Item("fldDiff")
                  'Update Table Groups with DirectRanks
                  dvDirRanking(ii).Item("fldRank") = iNoEqual
                  ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  cmdRead.ExecuteNonQuery()
                Next

                'Check Count of Ranked 1
                ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                  iNoEqual = 1
                  ' Fifth criterion: overall goals scored, on the same overall table.
                  dvDirRanking.Sort = "fldGShot DESC"
                  ii = dvDirRanking.Count - 1
                  iPoints = -300
                  iRank = 0
                  For ii = 0 To ii
                    If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                      iRank = iRank + 1
                      iNoEqual = iNoEqual
                    Else
                      iRank = iRank + 1
                      iNoEqual = iRank
                    End If
                    iPoints = dvDirRanking(ii).Item("fldGShot")
                    'Update Table Groups with DirectRanks
                    dvDirRanking(ii).Item("fldRank") = iNoEqual
                    ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                  Next

                  'Check Count of Ranked 1
                  ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  ' Still level after all five criteria: stored toss ranks are applied only once
                  ' every group game is played; before that the tie is left standing and the Else
                  ' branch removes the group's toss rows.
                  If cmdRead.ExecuteScalar.ToString = RCount.ToString And bIsDoneAll Then

                    'get all ranked 1 teams
                    ssql = "SELECT * FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    dr = cmdRead.ExecuteReader()
                    Dim bIsToss As Boolean
                    bIsToss = False
                    While dr.Read
                      Dim bIsRecord As Boolean
                      bIsRecord = False
                      ssql = "SELECT * FROM tblToss WHERE fldYearID = '"
                      ' Toss rows are looked up by group and fldGroupNumber, while the stored rank
                      ' is written back by the fldTeamID of the same team row.
                      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & dr("fldGroupID") & "' AND fldGroupNumber = '"
                      ssql = ssql & dr("fldGroupNumber") & "'"
                      cmdGroups = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                      ' A separate reader, drDirGroups, is needed because dr is still open on the
                      ' tied team rows.
                      drDirGroups = cmdGroups.ExecuteReader()
                      While drDirGroups.Read
                        ssql = "UPDATE tblGroups SET fldGroupRank = " & drDirGroups("fldGroupRank") & " WHERE fldYearID = '"
                        ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dr("fldTeamID") & "'"

                        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdRead.ExecuteNonQuery()
                        bIsRecord = True
                      End While
                      drDirGroups.Close()
                      drDirGroups.Dispose()

                      If Not bIsRecord Then
                        ' Without a stored toss row, the current rank is recorded as both
                        ' fldCalcRank and fldGroupRank, and bIsToss makes the method show the toss
                        ' message below.
                        ssql = "INSERT INTO tblToss (fldYearID, fldGroupID, fldGroupNumber, fldTeamID, fldCalcRank, fldGroupRank) VALUES ('"
                        ssql = ssql & dr("fldYearID") & "', '"
                        ssql = ssql & dr("fldGroupID") & "', '"
                        ssql = ssql & dr("fldGroupNumber") & "', '"
                        ssql = ssql & dr("fldTeamID") & "', "
                        ssql = ssql & dr("fldGroupRank") & ", "
                        ssql = ssql & dr("fldGroupRank") & ")"
                        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdIns.ExecuteNonQuery()
                        bIsToss = True
                      End If
                    End While
                    dr.Close()
                    dr.Dispose()
                    cmdRead = New SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 1 AND fldYearID = @YearID AND fldGroupID = @GroupID", clsDBase.conDatabase)
                    cmdRead.Parameters.AddWithValue("@YearID", wkCurrCup)
                    cmdRead.Parameters.AddWithValue("@GroupID", sGameType.Substring(0, 1))
                    If cmdRead.ExecuteScalar.ToString = RCount.ToString Then bIsToss = True

                    ' bIsToss is set when a new toss row was inserted or when the stored ranks still
                    ' leave the teams level (no lots drawn yet); the message is then shown and the
                    ' method ends. If the stored ranks split the tie, the loop runs again on
                    ' whichever teams are then on the rank.
                    If bIsToss Then
                      ' Returning here skips the rank 2 and 3 checks and the filling of the
                      ' knockout slots for this call.
                      MessageBox.Show(clsLang.getMessage("msgInf_NoFirst_Toss"), clsLang.getMessage("msgCapt_Toss"))
                      If UpdateRegisters(sGameType) Then
                        Return True
                      End If
                    End If

                  Else
                    'Are the groups completed before? Only when ranking is unequal
                    ssql = "DELETE FROM tblToss WHERE fldYearID = '"
                    ' Reached when the last criterion split the tie or the group is not yet
                    ' finished; the group's toss rows are deleted so a later recalculation starts
                    ' without old toss results, and the loop ends.
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                    Exit While
                  End If
                Else
                  ' The criterion changed the count, so RCount takes the new number, converted
                  ' back from the text result, and the loop repeats while more than one team is
                  ' left. Example: three teams on rank 1 with head-to-head points 4, 4 and 0
                  ' become ranks 1, 1 and 3, RCount drops from 3 to 2, and the next pass works on
                  ' the remaining two.
                  RCount = cmdRead.ExecuteScalar.ToString
                End If
              Else
                RCount = cmdRead.ExecuteScalar.ToString
              End If
            Else
              RCount = cmdRead.ExecuteScalar.ToString
            End If
          Else
            RCount = cmdRead.ExecuteScalar.ToString
          End If
        End While
      End If
      'Check Count of Ranked 2
      ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      ' The same chain for rank 2, run after rank 1 so it also covers teams the rank 1 tie-breaks
      ' moved down.
      RCount = cmdRead.ExecuteScalar
      If RCount > 1 Then
        While RCount > 1        'Solange multiple set ohne einen entscheidenden Sieger
          'Daten zurücksetzen 
          Dim tblDirRanking As DataTable
          Dim dvDirRanking As DataView
          Dim ii As Integer

          tblDirRanking = GetDirectTable(2, sGameType)
          iNoEqual = 2
          dvDirRanking = New DataView
          dvDirRanking.Table = tblDirRanking
          dvDirRanking.Sort = "fldPoints DESC"
          ii = dvDirRanking.Count - 1
          iPoints = -1
          ' iRank starting at 1 and iNoEqual at 2 give the first team rank 2. Example: two teams
          ' on rank 2 where one won their game end on ranks 2 and 3.
          iRank = 1
          For ii = 0 To ii
            If iPoints = dvDirRanking(ii).Item("fldPoints") Then
              iRank = iRank + 1
              iNoEqual = iNoEqual
            Else
              iRank = iRank + 1
              iNoEqual = iRank
            End If
            iPoints = dvDirRanking(ii).Item("fldPoints")
            'Update Table Groups with DirectRanks
            dvDirRanking(ii).Item("fldDirRank") = iNoEqual
            ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            cmdRead.ExecuteNonQuery()

          Next


          'Check Count of Ranked 2
          ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
          ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
          cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
          If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
            'Die Gruppenmitglieder gleich viele Punkte haben. Nun erfolgt die Entscheidung 
            'durch die direkte Differenz

            iNoEqual = 2
            '#2
            dvDirRanking.Sort = "fldDirDiff DESC"
            ii = dvDirRanking.Count - 1
            iPoints = -300
            iRank = 1
            '##2
            For ii = 0 To ii
              If iPoints = dvDirRanking(ii).Item("fldDirDiff") Then
                iRank = iRank + 1
                iNoEqual = iNoEqual
              Else
                iRank = iRank + 1
                iNoEqual = iRank
              End If
              iPoints = dvDirRanking(ii).Item("fldDirDiff")
              'Update Table Groups with DirectRanks
              dvDirRanking(ii).Item("fldDirRank") = iNoEqual
              ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              cmdRead.ExecuteNonQuery()

            Next


            'Check Count of Ranked 2
            ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
              '#3
              iNoEqual = 2
              dvDirRanking.Sort = "fldGShot DESC"
              ii = dvDirRanking.Count - 1
              iPoints = -300
              iRank = 1
              For ii = 0 To ii
                If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                  iRank = iRank + 1
                  iNoEqual = iNoEqual
                Else
                  iRank = iRank + 1
                  iNoEqual = iRank
                End If
                iPoints = dvDirRanking(ii).Item("fldGShot")
                'Update Table Groups with DirectRanks
                dvDirRanking(ii).Item("fldDirRank") = iNoEqual
                ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                cmdRead.ExecuteNonQuery()
              Next


              'Check Count of Ranked 2
              ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                'Führen der Gruppenmitglieder erfolgt durch Abgleich mit der Gesamttabelle
                tblDirRanking = GetGrpTableDiff(2, sGameType)
                iNoEqual = 2

                dvDirRanking = New DataView
                dvDirRanking.Table = tblDirRanking
                '#4
                dvDirRanking.Sort = "fldDiff DESC"
                ii = dvDirRanking.Count - 1
                iPoints = -300
                iRank = 1
                For ii = 0 To ii
                  If iPoints = dvDirRanking(ii).Item("fldDiff") Then
                    iRank = iRank + 1
                    iNoEqual = iNoEqual
                  Else
                    iRank = iRank + 1
                    iNoEqual = iRank
                  End If
                  iPoints = dvDirRanking(ii).Item("fldDiff")
                  'Update Table Groups with DirectRanks
                  dvDirRanking(ii).Item("fldRank") = iNoEqual
                  ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  cmdRead.ExecuteNonQuery()
                Next

                'Check Count of Ranked 2
                ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                  iNoEqual = 2
                  dvDirRanking.Sort = "fldGShot DESC"
                  ii = dvDirRanking.Count - 1
                  iPoints = -300
                  iRank = 1
                  For ii = 0 To ii
                    If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                      iRank = iRank + 1
                      iNoEqual = iNoEqual
                    Else
                      iRank = iRank + 1
                      iNoEqual = iRank
                    End If
                    iPoints = dvDirRanking(ii).Item("fldGShot")
                    'Update Table Groups with DirectRanks
                    dvDirRanking(ii).Item("fldRank") = iNoEqual
                    ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                  Next

                  'Check Count of Ranked 2
                  ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  If cmdRead.ExecuteScalar.ToString = RCount.ToString And bIsDoneAll Then
                    'get all ranked 2 teams
                    ssql = "SELECT * FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    dr = cmdRead.ExecuteReader()
                    Dim bIsToss As Boolean
                    bIsToss = False
                    While dr.Read
                      Dim bIsRecord As Boolean
                      bIsRecord = False
                      ssql = "SELECT * FROM tblToss WHERE fldYearID = '"
                      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & dr("fldGroupID") & "' AND fldGroupNumber = '"
                      ssql = ssql & dr("fldGroupNumber") & "'"
                      cmdGroups = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                      drDirGroups = cmdGroups.ExecuteReader()
                      While drDirGroups.Read
                        ssql = "UPDATE tblGroups SET fldGroupRank = " & drDirGroups("fldGroupRank") & " WHERE fldYearID = '"
                        ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dr("fldTeamID") & "'"

                        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdRead.ExecuteNonQuery()
                        bIsRecord = True
                      End While
                      drDirGroups.Close()
                      drDirGroups.Dispose()

                      If Not bIsRecord Then
                        ssql = "INSERT INTO tblToss (fldYearID, fldGroupID, fldGroupNumber, fldTeamID, fldCalcRank, fldGroupRank) VALUES ('"
                        ssql = ssql & dr("fldYearID") & "', '"
                        ssql = ssql & dr("fldGroupID") & "', '"
                        ssql = ssql & dr("fldGroupNumber") & "', '"
                        ssql = ssql & dr("fldTeamID") & "', "
                        ssql = ssql & dr("fldGroupRank") & ", "
                        ssql = ssql & dr("fldGroupRank") & ")"
                        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdIns.ExecuteNonQuery()
                        bIsToss = True
                      End If
                    End While
                    dr.Close()
                    dr.Dispose()
                    cmdRead = New SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 2 AND fldYearID = @YearID AND fldGroupID = @GroupID", clsDBase.conDatabase)
                    cmdRead.Parameters.AddWithValue("@YearID", wkCurrCup)
                    cmdRead.Parameters.AddWithValue("@GroupID", sGameType.Substring(0, 1))
                    If cmdRead.ExecuteScalar.ToString = RCount.ToString Then bIsToss = True

                    If bIsToss Then
                      ' As at rank 1, the message is shown, captions are refreshed and the method
                      ' returns before the rank 3 checks and the filling of the knockout slots.
                      MessageBox.Show(clsLang.getMessage("msgInf_NoSecond_Toss"), clsLang.getMessage("msgCapt_Toss"))
                      If UpdateRegisters(sGameType) Then
                        Return True
                      End If
                    End If

                  Else
                    'Are the groups completed before? Only when ranking is unequal
                    ssql = "DELETE FROM tblToss WHERE fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                    Exit While
                  End If
                Else
                  RCount = cmdRead.ExecuteScalar.ToString
                End If
              Else
                RCount = cmdRead.ExecuteScalar.ToString
              End If
            Else
              RCount = cmdRead.ExecuteScalar.ToString
            End If
          Else
            RCount = cmdRead.ExecuteScalar.ToString
          End If
        End While
      End If
      'Check Count of Ranked 3
      ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      ' Rank 3 runs the same chain; no ties below rank 3 are broken.
      RCount = cmdRead.ExecuteScalar
      If RCount > 1 Then
        While RCount > 1        'Solange multiple set ohne einen entscheidenden Sieger
          'Daten zurücksetzen 
          Dim tblDirRanking As DataTable
          Dim dvDirRanking As DataView
          Dim ii As Integer

          tblDirRanking = GetDirectTable(3, sGameType)
          iNoEqual = 3
          dvDirRanking = New DataView
          dvDirRanking.Table = tblDirRanking
          dvDirRanking.Sort = "fldPoints DESC"
          ii = dvDirRanking.Count - 1
          iPoints = -1
          ' iRank starting at 2 and iNoEqual at 3 give the first team rank 3.
          iRank = 2
          For ii = 0 To ii
            If iPoints = dvDirRanking(ii).Item("fldPoints") Then
              iRank = iRank + 1
              iNoEqual = iNoEqual
            Else
              iRank = iRank + 1
              iNoEqual = iRank
            End If
            iPoints = dvDirRanking(ii).Item("fldPoints")
            'Update Table Groups with DirectRanks
            dvDirRanking(ii).Item("fldDirRank") = iNoEqual
            ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            cmdRead.ExecuteNonQuery()

          Next


          'Check Count of Ranked 3
          ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
          ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
          cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
          If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
            'Die Gruppenmitglieder gleich viele Punkte haben. Nun erfolgt die Entscheidung 
            'durch die direkte Differenz
            iNoEqual = 3
            '#2
            dvDirRanking.Sort = "fldDirDiff DESC"
            ii = dvDirRanking.Count - 1
            iPoints = -300
            iRank = 2
            '##2
            For ii = 0 To ii
              If iPoints = dvDirRanking(ii).Item("fldDirDiff") Then
                iRank = iRank + 1
                iNoEqual = iNoEqual
              Else
                iRank = iRank + 1
                iNoEqual = iRank
              End If
              iPoints = dvDirRanking(ii).Item("fldDirDiff")
              'Update Table Groups with DirectRanks
              dvDirRanking(ii).Item("fldDirRank") = iNoEqual
              ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              cmdRead.ExecuteNonQuery()

            Next


            'Check Count of Ranked 3
            ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
            ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
            cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
            If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
              'Die zweite Entscheidungsebene sind die besser geschosssenen Tore
              iNoEqual = 3
              '#3
              dvDirRanking.Sort = "fldGShot DESC"
              ii = dvDirRanking.Count - 1
              iPoints = -300
              iRank = 2
              For ii = 0 To ii
                If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                  iRank = iRank + 1
                  iNoEqual = iNoEqual
                Else
                  iRank = iRank + 1
                  iNoEqual = iRank
                End If
                iPoints = dvDirRanking(ii).Item("fldGShot")
                'Update Table Groups with DirectRanks
                dvDirRanking(ii).Item("fldDirRank") = iNoEqual
                ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldDirRank") & " WHERE fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                cmdRead.ExecuteNonQuery()
              Next


              'Check Count of Ranked 3
              ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
              ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
              cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
              If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                'Führen der Gruppenmitglieder erfolgt durch Abgleich mit der Gesamttabelle
                tblDirRanking = GetGrpTableDiff(3, sGameType)
                iNoEqual = 3
                dvDirRanking = New DataView
                dvDirRanking.Table = tblDirRanking
                '#4
                dvDirRanking.Sort = "fldDiff DESC"
                ii = dvDirRanking.Count - 1
                iPoints = -300
                iRank = 2
                For ii = 0 To ii
                  If iPoints = dvDirRanking(ii).Item("fldDiff") Then
                    iRank = iRank + 1
                    iNoEqual = iNoEqual
                  Else
                    iRank = iRank + 1
                    iNoEqual = iRank
                  End If
                  iPoints = dvDirRanking(ii).Item("fldDiff")
                  'Update Table Groups with DirectRanks
                  dvDirRanking(ii).Item("fldRank") = iNoEqual
                  ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  cmdRead.ExecuteNonQuery()
                Next

                'Check Count of Ranked 3
                ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
                ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                If cmdRead.ExecuteScalar.ToString = RCount.ToString Then
                  iNoEqual = 3
                  dvDirRanking.Sort = "fldGShot DESC"
                  ii = dvDirRanking.Count - 1
                  iPoints = -300
                  iRank = 2
                  For ii = 0 To ii
                    If iPoints = dvDirRanking(ii).Item("fldGShot") Then
                      iRank = iRank + 1
                      iNoEqual = iNoEqual
                    Else
                      iRank = iRank + 1
                      iNoEqual = iRank
                    End If
                    iPoints = dvDirRanking(ii).Item("fldGShot")
                    'Update Table Groups with DirectRanks
                    dvDirRanking(ii).Item("fldRank") = iNoEqual
                    ssql = "UPDATE tblGroups SET fldGroupRank = " & dvDirRanking(ii).Item("fldRank") & " WHERE fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dvDirRanking(ii).Item("fldTeamID") & "'"

                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                  Next

                  'Check Count of Ranked 3
                  ssql = "SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
                  ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                  cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                  If cmdRead.ExecuteScalar.ToString = RCount.ToString And bIsDoneAll Then
                    'get all ranked 3 teams
                    ssql = "SELECT * FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    dr = cmdRead.ExecuteReader()
                    Dim bIsToss As Boolean
                    bIsToss = False
                    While dr.Read
                      Dim bIsRecord As Boolean
                      bIsRecord = False
                      ssql = "SELECT * FROM tblToss WHERE fldYearID = '"
                      ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & dr("fldGroupID") & "' AND fldGroupNumber = '"
                      ssql = ssql & dr("fldGroupNumber") & "'"
                      cmdGroups = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                      drDirGroups = cmdGroups.ExecuteReader()
                      While drDirGroups.Read
                        ssql = "UPDATE tblGroups SET fldGroupRank = " & drDirGroups("fldGroupRank") & " WHERE fldYearID = '"
                        ssql = ssql & wkCurrCup & "' AND fldTeamID = '" & dr("fldTeamID") & "'"
                        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdRead.ExecuteNonQuery()
                        bIsRecord = True
                      End While
                      drDirGroups.Close()
                      drDirGroups.Dispose()

                      If Not bIsRecord Then
                        ssql = "INSERT INTO tblToss (fldYearID, fldGroupID, fldGroupNumber, fldTeamID, fldCalcRank, fldGroupRank) VALUES ('"
                        ssql = ssql & dr("fldYearID") & "', '"
                        ssql = ssql & dr("fldGroupID") & "', '"
                        ssql = ssql & dr("fldGroupNumber") & "', '"
                        ssql = ssql & dr("fldTeamID") & "', "
                        ssql = ssql & dr("fldGroupRank") & ", "
                        ssql = ssql & dr("fldGroupRank") & ")"
                        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                        cmdIns.ExecuteNonQuery()
                        bIsToss = True
                      End If
                    End While
                    dr.Close()
                    dr.Dispose()
                    cmdRead = New SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM tblGroups WHERE fldGroupRank = 3 AND fldYearID = @YearID AND fldGroupID = @GroupID", clsDBase.conDatabase)
                    cmdRead.Parameters.AddWithValue("@YearID", wkCurrCup)
                    cmdRead.Parameters.AddWithValue("@GroupID", sGameType.Substring(0, 1))
                    If cmdRead.ExecuteScalar.ToString = RCount.ToString Then bIsToss = True

                    If bIsToss Then
                      ' Returning here also skips FillRoundsOfSixteen for this call.
                      MessageBox.Show(clsLang.getMessage("msgInf_NoThird_Toss"), clsLang.getMessage("msgCapt_Toss"))
                      If UpdateRegisters(sGameType) Then
                        Return True
                      End If
                    End If

                  Else
                    'Are the groups completed before? Only when ranking is unequal
                    ssql = "DELETE FROM tblToss WHERE fldYearID = '"
                    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
                    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
                    cmdRead.ExecuteNonQuery()
                    Exit While
                  End If
                Else
                  RCount = cmdRead.ExecuteScalar.ToString
                End If
              Else
                RCount = cmdRead.ExecuteScalar.ToString
              End If
            Else
              RCount = cmdRead.ExecuteScalar.ToString
            End If
          Else
            RCount = cmdRead.ExecuteScalar.ToString
          End If
        End While
      End If

      ' Only a complete group places its first and second into the knockout slots; otherwise those
      ' slots keep the placeholders restored at the start of this method.
      If bIsDoneAll Then
        'Fill Rounds of Sixteen
        If FillRoundsOfSixteen(sGameType.Substring(0, 1)) Then
          If UpdateRegisters(sGameType) Then
            Return True
          End If
        Else
          Return False
        End If
      Else
        If UpdateRegisters(sGameType) Then
          Return True
        End If
      End If

    Else
      ' With fewer than two played games of this game type no tie-breaking is attempted, and the
      ' ranks from the points ordering stand.
      If UpdateRegisters(sGameType) Then
        Return True
      End If
    End If

    Return True

  End Function

  ''' <summary>
  ''' Builds an in-memory head-to-head table for the teams sharing rank rnk in the group: points,
  ''' goals shot, goals got and their difference, counted only from played games of this sGameType
  ''' between two of those teams. CalcRank sorts views of it and writes the resulting ranks back to
  ''' tblGroups. It reopens the shared dr several times.
  ''' </summary>
  Private Function GetDirectTable(ByVal rnk As Integer, ByVal sGameType As String) As DataTable
    'Load table with all Teams assigned
    ssql = "SELECT * FROM tblGroups WHERE fldGroupRank = " & rnk & " AND fldYearID = '"
    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    dr = cmdRead.ExecuteReader()

    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim tblDirRank As DataTable
    Dim x As Integer
    Dim q As Integer
    Dim c2 As DataColumn
    Dim c3 As DataColumn
    Dim c5 As DataColumn

    tblDirRank = New DataTable
    tblDirRank.TableName = "tmpDirRanking"
    tblDirRank.Columns.Add("fldTeamID")
    tblDirRank.Columns.Add("fldDirRank")
    tblDirRank.Columns.Add("fldPoints")

    c2 = tblDirRank.Columns.Add
    c2.ColumnName = "fldGShot"
    ' fldGShot, fldGGot and fldDirDiff are Integer columns.
    ' fldTeamID, fldDirRank and fldPoints are added by name only and take the DataTable default
    ' String type, so a sort on fldPoints DESC is textual and agrees with numeric order only while
    ' every value is a single digit.
    c2.DataType = GetType(Integer)
    c2 = Nothing

    c3 = tblDirRank.Columns.Add
    c3.ColumnName = "fldGGot"
    c3.DataType = GetType(Integer)
    c3 = Nothing

    c5 = tblDirRank.Columns.Add
    c5.ColumnName = "fldDirDiff"
    c5.DataType = GetType(Integer)
    c5 = Nothing

    While dr.Read
      dr1 = tblDirRank.NewRow
      dr1("fldTeamID") = dr("fldTeamID")
      ' Counters start at 0, unlike the -1 sentinels in tblGroups, since a team with no game
      ' against the others simply has nothing to add.
      dr1("fldDirRank") = 0
      dr1("fldPoints") = 0
      dr1("fldGShot") = 0
      dr1("fldGGot") = 0
      dr1("fldDirDiff") = 0
      tblDirRank.Rows.Add(dr1)
    End While
    dr.Close()
    dr.Dispose()

    'Spielen die Teams gegeneinander, zählen die Punkte und Tore
    q = tblDirRank.Rows.Count - 1

    ' Every ordered pair is queried with dr1 as team 1 and dr2 as team 2, so a stored game between
    ' A and B is found only in the pair matching its sides, and both rows are updated from that
    ' one game.
    For Each dr1 In tblDirRank.Rows
      For x = 0 To q
        dr2 = tblDirRank.Rows(x)
        'Team 1
        ssql = "SELECT * FROM tblGames WHERE fldTeam1ID = '" & dr1("fldTeamID")
        ssql = ssql & "' AND fldTeam2ID = '" & dr2("fldTeamID")
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup
        ssql = ssql & "' AND fldGameType = '" & sGameType & "' AND NOT fldTeam1Goals = -1"
        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        dr = cmdRead.ExecuteReader()
        While dr.Read
          ' Example: A as team 1 beats B 2:1, so A gets 3 points, shot 2, got 1, difference +1,
          ' and B gets 0 points, shot 1, got 2, difference -1. A draw gives each side 1 point.
          If dr("fldTeam1Goals") = dr("fldTeam2Goals") Then
            dr1("fldPoints") = dr1("fldPoints") + 1
            dr2("fldPoints") = dr2("fldPoints") + 1
          ElseIf dr("fldTeam1Goals") > dr("fldTeam2Goals") Then
            dr1("fldPoints") = dr1("fldPoints") + 3
          ElseIf dr("fldTeam1Goals") < dr("fldTeam2Goals") Then
            dr2("fldPoints") = dr2("fldPoints") + 3
          End If
          dr1("fldGShot") = dr1("fldGShot") + dr("fldTeam1Goals")
          dr1("fldGGot") = dr1("fldGGot") + dr("fldTeam2Goals")
          dr2("fldGShot") = dr2("fldGShot") + dr("fldTeam2Goals")
          dr2("fldGGot") = dr2("fldGGot") + dr("fldTeam1Goals")
          ' The differences are recomputed after every game so they keep matching the running goal
          ' totals.
          dr1("fldDirDiff") = dr1("fldGShot") - dr1("fldGGot")
          dr2("fldDirDiff") = dr2("fldGShot") - dr2("fldGGot")
        End While
        dr.Close()
        dr.Dispose()
      Next
    Next
    Return tblDirRank

  End Function

  ''' <summary>
  ''' Builds the tie table for rank rnk from overall figures instead: each tied team's fldGoalsShot
  ''' and fldGoalsGot from its tblGroups row, and their difference in fldDiff. CalcRank uses it for
  ''' the fourth and fifth criteria and writes the ranks through fldRank.
  ''' </summary>
  Private Function GetGrpTableDiff(ByVal rnk As Integer, ByVal sGameType As String) As DataTable
    'Load table with all Teams assigned
    ssql = "SELECT * FROM tblGroups WHERE fldGroupRank = " & rnk & " AND fldYearID = '"
    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & sGameType.Substring(0, 1) & "'"
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    dr = cmdRead.ExecuteReader()

    Dim dr1 As DataRow
    Dim tblDirRank As DataTable
    Dim c1 As DataColumn
    Dim c2 As DataColumn
    Dim c3 As DataColumn

    tblDirRank = New DataTable
    tblDirRank.TableName = "tmpDirRanking"
    tblDirRank.Columns.Add("fldTeamID")
    tblDirRank.Columns.Add("fldRank")

    c3 = tblDirRank.Columns.Add
    c3.ColumnName = "fldGShot"
    c3.DataType = GetType(Integer)
    c3 = Nothing

    c2 = tblDirRank.Columns.Add
    c2.ColumnName = "fldGGot"
    c2.DataType = GetType(Integer)
    c2 = Nothing

    c1 = tblDirRank.Columns.Add
    c1.ColumnName = "fldDiff"
    c1.DataType = GetType(Integer)
    c1 = Nothing

    While dr.Read
      dr1 = tblDirRank.NewRow
      dr1("fldTeamID") = dr("fldTeamID")
      dr1("fldRank") = 0
      dr1("fldGShot") = 0
      dr1("fldGGot") = 0
      dr1("fldDiff") = 0
      tblDirRank.Rows.Add(dr1)
    End While
    dr.Close()
    dr.Dispose()

    'Spielen die Teams gegeneinander, zählen die Punkte und Tore
    For Each dr1 In tblDirRank.Rows
      ' The row is looked up by team ID and cup year only; if several rows match, the last one
      ' read supplies the figures.
      ssql = "SELECT * FROM tblGroups WHERE fldTeamID = '" & dr1("fldTeamID")
      ssql = ssql & "' AND fldYearID = '" & wkCurrCup
      ssql = ssql & "'"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      dr = cmdRead.ExecuteReader()
      While dr.Read
        'Team 1
        dr1("fldGShot") = dr("fldGoalsShot")
        dr1("fldGGot") = dr("fldGoalsGot")
        ' Example: 5 goals shot and 2 got give fldDiff 3.
        dr1("fldDiff") = dr1("fldGShot") - dr1("fldGGot")
      End While
      dr.Close()
      dr.Dispose()
    Next
    Return tblDirRank

  End Function

  ''' <summary>
  ''' Puts the group's rank 1 team into every slot typed "S" plus the group ID and its rank 2 team
  ''' into every slot typed "Z" plus the group ID, on either side of a game. Example: in group "B"
  ''' the rank 2 team's ID goes into fldTeam1ID of games whose fldTeam1Type is "ZB". A failing
  ''' update is shown in a message box and skipped, and True is returned on every path.
  ''' </summary>
  Private Function FillRoundsOfSixteen(ByVal GroupID As String) As Boolean
    Dim sType As String
    Dim bIsEmpty As Boolean = True

    ssql = "SELECT fldTeamID, fldGroupRank FROM tblGroups WHERE fldYearID = '"
    ssql = ssql & wkCurrCup & "' AND fldGroupID = '" & GroupID & "'"
    ssql = ssql & " AND (fldGroupRank = 1 OR fldGroupRank = 2)"
    cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
    dr = cmdRead.ExecuteReader()
    While dr.Read
      bIsEmpty = False
      ' Only ranks 1 and 2 are selected, so sType is always "S" or "Z" by the time it is used.
      If dr("fldGroupRank") = 1 Then
        sType = "S"
      ElseIf dr("fldGroupRank") = 2 Then
        sType = "Z"
      End If
      ssql = "UPDATE tblGames SET fldTeam1ID = '" & dr("fldTeamID")
      ssql = ssql & "' WHERE fldTeam1Type = '" & sType & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"

      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try

      'Team 2
      ssql = "UPDATE tblGames SET fldTeam2ID = '" & dr("fldTeamID")
      ' Same rule for the second team slot; a team ID lands only where the type column names this
      ' group and rank.
      ssql = ssql & "' WHERE fldTeam2Type = '" & sType & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"

      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
    End While
    dr.Close()
    dr.Dispose()

    ' No team with rank 1 or 2 was found, so all four slot columns get the placeholders "S" and
    ' "Z" plus the group ID written back instead of team IDs.
    If bIsEmpty Then
      'Print Last
      ssql = "UPDATE tblGames SET fldTeam1ID = 'S" & GroupID & "'"
      ssql = ssql & " WHERE fldTeam1Type = 'S" & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"
      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
      ssql = "UPDATE tblGames SET fldTeam2ID = 'S" & GroupID & "'"
      ssql = ssql & " WHERE fldTeam2Type = 'S" & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"

      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
      'Print Last
      ssql = "UPDATE tblGames SET fldTeam1ID = 'Z" & GroupID & "'"
      ssql = ssql & " WHERE fldTeam1Type = 'Z" & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"
      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
      ssql = "UPDATE tblGames SET fldTeam2ID = 'Z" & GroupID & "'"
      ssql = ssql & " WHERE fldTeam2Type = 'Z" & GroupID & "' AND tblGames.fldYearID = '"
      ssql = ssql & wkCurrCup & "'"

      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      Try
        cmdIns.ExecuteNonQuery()
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try

    End If

    'Rückgabewert
    Return True


  End Function

  ''' <summary>
  ''' Undoes what UpdateFinals wrote for a knockout game without a winner: slots typed "S" plus the
  ''' game ID, and for a semifinal also "V" plus the game ID, get that same text back as their team
  ''' ID, and third-place or final results clear the cup placings. Example: after a level game 50,
  ''' every slot typed "S50" shows "S50" again. A GroupGame code changes nothing here.
  ''' </summary>
  Private Function ClearGames(ByVal GameID As Integer, ByVal sgametype As String) As Boolean

    'Clearing register values
    Select Case GetGameEnumType(sgametype)
      Case GameType.RSixteen
        ssql = "UPDATE tblGames SET fldTeam1ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        ssql = "UPDATE tblGames SET fldTeam2ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.QuarterFinals

        ssql = "UPDATE tblGames SET fldTeam1ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        ssql = "UPDATE tblGames SET fldTeam2ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.SemiFinals
        ssql = "UPDATE tblGames SET fldTeam1ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        ssql = "UPDATE tblGames SET fldTeam2ID = 'S" & GameID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        ' Semifinals also feed "V" slots, which UpdateFinals fills with the loser, so those are
        ' reset as well.
        ssql = "UPDATE tblGames SET fldTeam1ID = 'V" & GameID
        ssql = ssql & "' WHERE fldTeam1Type = 'V" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        ssql = "UPDATE tblGames SET fldTeam2ID = 'V" & GameID
        ssql = ssql & "' WHERE fldTeam2Type = 'V" & GameID
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()


      Case GameType.ThirdPlace
        ' The third place is cleared on every tblCupInfo row of the cup, since the WHERE names
        ' only fldCupID and not a language.
        ssql = "UPDATE tblCupInfo SET fldCupThird = ''"
        ssql = ssql & " WHERE fldCupID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.Final
        ' Winner and runner-up are cleared the same way, across all rows of the cup.
        ssql = "UPDATE tblCupInfo SET fldCupWinner = ''"
        ssql = ssql & ", fldCupSecond = ''"
        ssql = ssql & " WHERE fldCupID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

    End Select

    'Rückgabewert
    If UpdateRegisters(sgametype, GameID) Then
      ' UpdateRegisters returns True on both of its branches, so the result is True unless an
      ' exception escapes; otherwise it would stay at the default False.
      ClearGames = True
    End If

  End Function

  ''' <summary>
  ''' Refreshes the shortcut captions in tblShortCuts for the current cup and LanguageID from
  ''' GetRegisterCaption. A group code updates every game fed by that group's "S" or "Z" slots; a
  ''' knockout code updates the game GameID itself and every game fed by its "S" or "V" slots. Both
  ''' branches return True.
  ''' </summary>
  Public Function UpdateRegisters(ByVal sGameType As String, Optional ByVal GameID As String = "") As Boolean
    'Aktualisieren der Register
    If GetGameEnumType(sGameType) = GameType.GroupGame Then
      '# Update Groups
      ssql = "SELECT fldGameID FROM tblGames WHERE (fldTeam1Type = 'S" & sGameType.Substring(0, 1)
      ssql = ssql & "' OR fldTeam1Type = 'Z" & sGameType.Substring(0, 1)
      ssql = ssql & "' OR fldTeam2Type = 'S" & sGameType.Substring(0, 1)
      ssql = ssql & "' OR fldTeam2Type = 'Z" & sGameType.Substring(0, 1)
      ssql = ssql & "') AND fldYearID = '" & wkCurrCup & "'"
      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      dr = cmdRead.ExecuteReader()

      While dr.Read
        ssql = "UPDATE tblShortCuts SET fldShortCutName = '"
        ' Captions are matched to games by fldShortCutTag holding the game ID.
        ssql &= GetRegisterCaption(wkCurrCup, dr("fldGameID"))
        ssql = ssql & "' WHERE fldShortCutTag = '" & dr("fldGameID") & "'"
        ssql = ssql & " AND fldCupID = '" & wkCurrCup & "'"
        ssql = ssql & " AND fldLangID = '" & LanguageID & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()
      End While
      dr.Close()
      dr.Dispose()
      Return True
    Else
      ' GameID arrives as an Integer from UpdateFinals and ClearGames and is converted to text
      ' here.
      ssql = "UPDATE tblShortCuts SET fldShortCutName = '"
      ssql = ssql & GetRegisterCaption(wkCurrCup, GameID)
      ssql = ssql & "' WHERE fldShortCutTag = '" & GameID & "'"
      ssql = ssql & " AND fldCupID = '" & wkCurrCup & "'"
      ssql = ssql & " AND fldLangID = '" & LanguageID & "'"

      cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      cmdIns.ExecuteNonQuery()

      '# Update Groups
      ssql = "SELECT fldGameID FROM tblGames WHERE (fldTeam1Type = 'S" & GameID
      ' Games fed by this one: "S" plus the game ID marks the winner's slot and "V" plus the game
      ' ID the semifinal loser's slot.
      ssql = ssql & "' OR fldTeam1Type = 'V" & GameID
      ssql = ssql & "' OR fldTeam2Type = 'S" & GameID
      ssql = ssql & "' OR fldTeam2Type = 'V" & GameID
      ssql = ssql & "') AND fldYearID = '" & wkCurrCup & "'"

      cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
      dr = cmdRead.ExecuteReader()

      While dr.Read
        ssql = "UPDATE tblShortCuts SET fldShortCutName = '"
        ssql &= GetRegisterCaption(wkCurrCup, dr("fldGameID"))
        ssql = ssql & "' WHERE fldShortCutTag = '" & dr("fldGameID") & "'"
        ssql = ssql & " AND fldCupID = '" & wkCurrCup & "'"
        ssql = ssql & " AND fldLangID = '" & LanguageID & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()
      End While
      dr.Close()
      dr.Dispose()
      Return True
    End If

  End Function

  ''' <summary>
  ''' Carries a decided knockout result forward. Round of sixteen, quarterfinal and semifinal
  ''' winners go into every slot typed "S" plus the game ID; a semifinal loser goes into slots typed
  ''' "V" plus the game ID. Third place and final results are written as team names into tblCupInfo.
  ''' Example: if team "T1" wins game 57, fldTeam1ID or fldTeam2ID becomes "T1" wherever the
  ''' matching type column is "S57".
  ''' </summary>
  Private Function UpdateFinals(ByVal sGameType As String, ByVal Gameid As Integer, _
                                 ByVal WinnerID As String, ByVal LooserID As String) As Boolean
    Dim sLang As String
    Dim wkLang As String

    Select Case GetGameEnumType(sGameType)
      Case GameType.RSixteen
        'Round of sixteen has no team1type...
        ssql = "UPDATE tblGames SET fldTeam1ID = '" & WinnerID
        ' Both slots are updated because the slot typed "S" plus this game ID may be either side
        ' of the later game.
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()
        'Round of sixteen has no team1type...
        ssql = "UPDATE tblGames SET fldTeam2ID = '" & WinnerID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.QuarterFinals
        ssql = "UPDATE tblGames SET fldTeam1ID = '" & WinnerID
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()
        'Team 2
        ssql = "UPDATE tblGames SET fldTeam2ID = '" & WinnerID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"

        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.SemiFinals

        'Sieger
        'Team 1
        ssql = "UPDATE tblGames SET fldTeam1ID = '" & WinnerID
        ssql = ssql & "' WHERE fldTeam1Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"

        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        'Team 2
        ssql = "UPDATE tblGames SET fldTeam2ID = '" & WinnerID
        ssql = ssql & "' WHERE fldTeam2Type = 'S" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"

        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        'Loser

        'Team 1
        ssql = "UPDATE tblGames SET fldTeam1ID = '" & LooserID
        ' The semifinal loser goes to slots typed "V" plus the game ID, the counterpart ClearGames
        ' resets on a level result.
        ssql = ssql & "' WHERE fldTeam1Type = 'V" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

        'Team 2
        ssql = "UPDATE tblGames SET fldTeam2ID = '" & LooserID
        ssql = ssql & "' WHERE fldTeam2Type = 'V" & Gameid
        ssql = ssql & "' AND fldYearID = '" & wkCurrCup & "'"
        cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        cmdIns.ExecuteNonQuery()

      Case GameType.ThirdPlace
        ssql = "SELECT * FROM tblCupInfo WHERE fldCupID = '"
        ssql = ssql & wkCurrCup & "'"

        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        dr = cmdRead.ExecuteReader()
        ' tblCupInfo can hold one row per fldLangID for the cup; before each row the global
        ' LanguageID and clsLang are switched to that row's language when they differ, so
        ' GetTeamName runs under that setting. wkLang keeps the caller's language for restoring.
        wkLang = LanguageID
        While dr.Read
          If Not dr("fldLangID") = LanguageID Then
            LanguageID = dr("fldLangID")
            clsLang = New cls_LanguageText("mySoccer")
          End If

          ssql = "UPDATE tblCupInfo SET fldCupThird = '"
          ' Single quotes in the team name are doubled to keep the SQL literal intact.
          ssql = ssql & GetTeamName(WinnerID, False).Replace("'", "''")
          ssql = ssql & "' WHERE fldCupID = '" & dr("fldCupID")
          ssql = ssql & "' AND fldLangID = '" & dr("fldLangID") & "'"
          cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
          cmdIns.ExecuteNonQuery()

        End While
        ' The caller's language is restored after the loop, rebuilding clsLang only when it had
        ' been switched.
        If Not wkLang = LanguageID Then
          LanguageID = wkLang
          clsLang = New cls_LanguageText("mySoccer")
        End If
        dr.Close()
        dr.Dispose()

      Case GameType.Final
        ssql = "SELECT * FROM tblCupInfo WHERE fldCupID = '"
        ssql = ssql & wkCurrCup & "'"
        cmdRead = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
        dr = cmdRead.ExecuteReader()

        sLang = LanguageID

        While dr.Read
          If Not dr("fldLangID") = LanguageID Then
            LanguageID = dr("fldLangID")
            clsLang = New cls_LanguageText("mySoccer")
          End If

          ' The final writes both the winner's and the runner-up's name for each language row of
          ' the cup.
          ssql = "UPDATE tblCupInfo SET fldCupWinner = '"
          ssql = ssql & GetTeamName(WinnerID, False).Replace("'", "''")
          ssql = ssql & "', fldCupSecond = '"
          ssql = ssql & GetTeamName(LooserID, False).Replace("'", "''")
          ssql = ssql & "' WHERE fldCupID = '" & dr("fldCupID")
          ssql = ssql & "' AND fldLangID = '" & dr("fldLangID") & "'"
          cmdIns = New SqlServerCe.SqlCeCommand(ssql, clsDBase.conDatabase)
          cmdIns.ExecuteNonQuery()
        End While
        If Not sLang = LanguageID Then
          LanguageID = sLang
          clsLang = New cls_LanguageText("mySoccer")
        End If
        dr.Close()
        dr.Dispose()

    End Select

    ' Captions of this game and of the games it feeds are refreshed last, after the slots hold the
    ' new team IDs; the result is True unless an exception escapes.
    If UpdateRegisters(sGameType, Gameid) Then
      UpdateFinals = True
    End If
  End Function

End Class
