''' <summary>
''' Shows the group-stage standings of the current cup from the local SQL Server CE database, either
''' for one group (with that group's games below) or, when the group ID is "OV", for every group
''' with a heading row before each group. The Load handler styles the lists and calls LoadData,
''' which rebuilds both lists and fills limgFlags and a team-ID list in step, so a team's position
''' in that list is also the index of its flag image in the games list. LoadData runs again whenever
''' a game, lots or reset dialog reports a change. A popup list (advL_MenuSys) works as the form's
''' menu; its open state is kept in cmdMenu.Tag (1 open, -1 closed) and wkMenuIndex, and every
''' handler that closes it resets both plus the button border.
''' </summary>
Public Class frm_Group

    ''' <summary>
    ''' Stores the group ID before Load runs: "OV" selects the all-groups overview, and any other
    ''' value is put straight into the SQL filters, the caption and the header text.
    ''' </summary>
    Public Sub New(ByVal GroupID As String)
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        Me.Group = GroupID

    End Sub

    ''' <summary>
    ''' Group ID passed to the constructor; every branch in Load, LoadData, setMenuList and the menu
    ''' handler tests it against "OV".
    ''' </summary>
    Private Group As String

    ''' <summary>
    ''' None means no popup menu is open; mnuMain means the main menu list is showing.
    ''' </summary>
    Private Enum MenuType
        None
        mnuMain
    End Enum
    ''' <summary>
    ''' Picks which rows setMenuList builds and which branch advL_MenuSys_CellClick handles; it is
    ''' set to None whenever the popup is closed.
    ''' </summary>
    Private wkMenuIndex As MenuType

    Private Sub frm_Group_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim GroupHead As Resco.Controls.RowTemplate
        Dim l_rt As Resco.Controls.RowTemplate

        ' The menu rows store plain numbers in cell 0, which this image cell turns into images
        ' from frmMain.limg24.
        DirectCast(advL_MenuSys.Templates.Item(0).CellTemplates.Item(0), Resco.Controls.ImageCell).ImageList = frmMain.limg24

        ' The header style is a clone of row template 0 inserted at position 2, so template 0
        ' keeps its own look for the team rows while HeaderRow uses index 2 with green and bold
        ' text.
        GroupHead = ladvGroupOverview.Templates.Item(0).Clone
        ladvGroupOverview.Templates.Insert(2, GroupHead)
        ladvGroupOverview.Templates.Item(2).BackColor = System.Drawing.Color.Green
        ladvGroupOverview.Templates.Item(2).ForeColor = System.Drawing.Color.Snow
        ladvGroupOverview.Templates.Item(2).Height = 21
        DirectCast(ladvGroupOverview.Templates.Item(2).CellTemplates.Item(0), Resco.Controls.TextCell).TextFont = New Font("Verdana", 8, FontStyle.Bold)

        ladvGroupOverview.ShowHeader = True
        ladvGroupOverview.HeaderRow.TemplateIndex = 2
        ladvGroupOverview.DataRows.Clear()

        ' The overview list is made taller (276) and moved down to y 21; a single group gets a
        ' 99-high list at the top, with its games list below.
        If Group = "OV" Then
            ladvGroupOverview.Height = 276
            ladvGroupOverview.Location = New Point(0, 21)
            Label1.Text = clsLang.getMessage("lbl_GroupOV")
            ' Column captions come from one language string split on "|", so each "|"-separated
            ' part becomes one header cell.
            ladvGroupOverview.HeaderRow = New Resco.Controls.HeaderRow(2, clsLang.getMessage("lbl_HeaderGroupOV").Split("|"c))
        Else
            Label1.Text = clsLang.getMessage("lbl_Group") & " " & Group
            ladvGroupOverview.Height = 99
            ladvGroupOverview.Location = New Point(0, 0)
            ' "XXX" in the language string is replaced by the group ID before splitting; for
            ' example, with group "C" a caption like "Group XXX|Pts" becomes the cells "Group C"
            ' and "Pts".
            ladvGroupOverview.HeaderRow = New Resco.Controls.HeaderRow(2, clsLang.getMessage("lbl_HeaderGroup").Replace("XXX", Group).Split("|"c))

            ' An extra green copy of the games template is appended to the games list's templates;
            ' only the single-group view gets it.
            l_rt = ladvGroupGames.Templates.Item(0).Clone
            l_rt.BackColor = System.Drawing.Color.Green
            l_rt.ForeColor = System.Drawing.Color.Snow
            ladvGroupGames.Templates.Add(l_rt)
        End If

        cmdBack.Image = frmMain.limg16.Images(1)
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdBack.Text = clsLang.getMessage("cmd_Back")
        cmdMenu.Image = frmMain.limg16.Images(2)
        cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdMenu.Text = clsLang.getMessage("cmd_Menu")

        ' Lets pending paint messages run so the styled form shows before the database queries
        ' block the UI thread.
        Application.DoEvents()
        LoadData()
        ' Restores the normal cursor once LoadData has finished.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from scratch, which is why it clears their rows first. It is called from
    ''' Load and again after the game, lots and reset actions return success; without the clearing,
    ''' each reload would append duplicate rows.
    ''' </summary>
    Private Sub LoadData()

        Dim l_Row As Resco.Controls.Row
        Dim l_str As String
        Dim l_cmd As SqlServerCe.SqlCeCommand
        Dim l_rdw As SqlServerCe.SqlCeDataReader
        Dim l_rdt As SqlServerCe.SqlCeDataReader
        Dim l_Teams As ArrayList
        Dim l_GroupID As String

        ladvGroupGames.DataRows.Clear()
        ladvGroupOverview.DataRows.Clear()

        If Group = "OV" Then
            ' Joins each group entry with its team name in the current LanguageID for the cup in
            ' wkCurrCup; both values are concatenated into the SQL text.
            l_str = "SELECT * FROM tblGroups INNER JOIN tblTeams ON tblGroups.fldTeamID = tblTeams.fldTeamID AND tblTeams.fldLangID = '" & LanguageID & "'"
            l_str = l_str & " WHERE tblGroups.fldYearID = '" & wkCurrCup & "'"
            If Group <> "OV" Then
                l_str = l_str & " AND tblGroups.fldGroupID = '"
                l_str = l_str & Group & "'"
            End If
            If Group = "OV" Then
                ' Sorting by group ID first keeps all teams of one group together, which the
                ' heading logic in the read loop depends on.
                l_str = l_str & " ORDER BY tblGroups.fldGroupID ASC, tblGroups.fldGroupRank ASC, tblGroups.fldPoints DESC"
            Else
                l_str = l_str & " ORDER BY tblGroups.fldGroupRank ASC, tblGroups.fldPoints DESC, tblGroups.fldGroupNumber ASC"
            End If

            l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
            Try
                l_rdw = l_cmd.ExecuteReader()
            Catch SqlEx As SqlServerCe.SqlCeException
            End Try

            ' limgFlags and l_Teams are filled in the same order, one entry per team row.
            limgFlags.Images.Clear()
            l_Teams = New ArrayList
            l_GroupID = "A"     ' just define a dummy. This will prevent the first group is not displayed
            ' With rows for groups A, A, B: the "Group A" heading is added here, the first two
            ' rows match l_GroupID so no heading is added, and the B row adds a "Group B" heading.
            If Group = "OV" Then
                l_Row = New Resco.Controls.Row(1, 1, 2)
                l_Row(0) = clsLang.getMessage("lbl_Group") & " " & l_GroupID
                ladvGroupOverview.DataRows.Add(l_Row)
            End If
            l_Teams.Clear()
            While l_rdw.Read
                ' A heading row with two cells is added each time the group ID changes; l_GroupID
                ' then holds the new ID.
                If l_GroupID <> l_rdw.Item("fldGroupID") And Group = "OV" Then
                    l_GroupID = l_rdw.Item("fldGroupID")
                    l_Row = New Resco.Controls.Row(1, 1, 2)
                    l_Row(0) = clsLang.getMessage("lbl_Group") & " " & l_GroupID
                    ladvGroupOverview.DataRows.Add(l_Row)
                End If

                ' One eight-cell team row: name, rank, games, points, won, drawn, lost and goals.
                l_Row = New Resco.Controls.Row(0, 0, 8)
                l_Row(0) = l_rdw.Item("fldTeamName")
                ' A stored -1 is shown as "-", so a team with rank -1 displays "-" in the rank
                ' column.
                l_Row(1) = l_rdw.Item("fldGroupRank").ToString.Replace("-1", "-")
                l_Row(2) = l_rdw.Item("fldGameCount").ToString.Replace("-1", "-")
                l_Row(3) = l_rdw.Item("fldPoints").ToString.Replace("-1", "-")
                l_Row(4) = l_rdw.Item("fldWon").ToString.Replace("-1", "-")
                l_Row(5) = l_rdw.Item("fldDrawn").ToString.Replace("-1", "-")
                l_Row(6) = l_rdw.Item("fldLost").ToString.Replace("-1", "-")
                ' Goals are shown as shot:got; 5 scored and 2 conceded gives "5:2".
                l_Row(7) = l_rdw.Item("fldGoalsShot").ToString.Replace("-1", "-") & ":" & l_rdw.Item("fldGoalsGot").ToString.Replace("-1", "-")
                ladvGroupOverview.DataRows.Add(l_Row)
                limgFlags.Images.Add(GetFlag(l_rdw.Item("fldTeamID").ToString))
                l_Teams.Add(l_rdw.Item("fldTeamID"))
            End While
            l_rdw.Close()
            l_rdw.Dispose()
        Else
            ' First pass of the single-group view: only teams whose rank is not -1, best rank
            ' first, ties broken by group number.
            l_str = "SELECT * FROM tblGroups INNER JOIN tblTeams ON tblGroups.fldTeamID = tblTeams.fldTeamID AND tblTeams.fldLangID = '" & LanguageID & "'"
            l_str = l_str & " WHERE tblGroups.fldYearID = '" & wkCurrCup & "'"
            l_str = l_str & " AND tblGroups.fldGroupID = '"
            l_str = l_str & Group & "' AND NOT tblGroups.fldGroupRank = -1"
            l_str = l_str & " ORDER BY tblGroups.fldGroupRank ASC, tblGroups.fldGroupNumber ASC"

            l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
            Try
                l_rdt = l_cmd.ExecuteReader()
            Catch SqlEx As SqlServerCe.SqlCeException
            End Try

            limgFlags.Images.Clear()
            l_Teams = New ArrayList
            l_Teams.Clear()
            While l_rdt.Read
                l_Row = New Resco.Controls.Row(0, 0, 8)
                l_Row(0) = l_rdt.Item("fldTeamName")
                l_Row(1) = l_rdt.Item("fldGroupRank").ToString.Replace("-1", "-")
                l_Row(2) = l_rdt.Item("fldGameCount").ToString.Replace("-1", "-")
                l_Row(3) = l_rdt.Item("fldPoints").ToString.Replace("-1", "-")
                l_Row(4) = l_rdt.Item("fldWon").ToString.Replace("-1", "-")
                l_Row(5) = l_rdt.Item("fldDrawn").ToString.Replace("-1", "-")
                l_Row(6) = l_rdt.Item("fldLost").ToString.Replace("-1", "-")
                l_Row(7) = l_rdt.Item("fldGoalsShot").ToString.Replace("-1", "-") & ":" & l_rdt.Item("fldGoalsGot").ToString.Replace("-1", "-")
                ladvGroupOverview.DataRows.Add(l_Row)
                limgFlags.Images.Add(GetFlag(l_rdt.Item("fldTeamID").ToString))
                l_Teams.Add(l_rdt.Item("fldTeamID"))
            End While
            l_rdt.Close()
            l_rdt.Dispose()

            ' Second pass: teams with rank -1 are appended after the ranked ones, in group-number
            ' order. For example, ranks 1 and 2 are followed by two unranked teams shown with "-".
            l_str = "SELECT * FROM tblGroups INNER JOIN tblTeams ON tblGroups.fldTeamID = tblTeams.fldTeamID AND tblTeams.fldLangID = '" & LanguageID & "'"
            l_str = l_str & " WHERE tblGroups.fldYearID = '" & wkCurrCup & "'"
            l_str = l_str & " AND tblGroups.fldGroupID = '"
            l_str = l_str & Group & "' AND tblGroups.fldGroupRank = -1"
            l_str = l_str & " ORDER BY tblGroups.fldGroupNumber ASC"
            l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
            Try
                l_rdt = l_cmd.ExecuteReader()
            Catch SqlEx As SqlServerCe.SqlCeException
            End Try
            While l_rdt.Read
                l_Row = New Resco.Controls.Row(0, 0, 8)
                l_Row(0) = l_rdt.Item("fldTeamName")
                l_Row(1) = l_rdt.Item("fldGroupRank").ToString.Replace("-1", "-")
                l_Row(2) = l_rdt.Item("fldGameCount").ToString.Replace("-1", "-")
                l_Row(3) = l_rdt.Item("fldPoints").ToString.Replace("-1", "-")
                l_Row(4) = l_rdt.Item("fldWon").ToString.Replace("-1", "-")
                l_Row(5) = l_rdt.Item("fldDrawn").ToString.Replace("-1", "-")
                l_Row(6) = l_rdt.Item("fldLost").ToString.Replace("-1", "-")
                l_Row(7) = l_rdt.Item("fldGoalsShot").ToString.Replace("-1", "-") & ":" & l_rdt.Item("fldGoalsGot").ToString.Replace("-1", "-")
                ladvGroupOverview.DataRows.Add(l_Row)
                limgFlags.Images.Add(GetFlag(l_rdt.Item("fldTeamID").ToString))
                l_Teams.Add(l_rdt.Item("fldTeamID"))
            End While
            l_rdt.Close()
            l_rdt.Dispose()

            ' Games of this cup joined with their stadium row in the current language, which
            ' supplies fldCity for the row text.
            l_str = "SELECT * FROM tblGames INNER JOIN tblStadiums ON tblGames.fldGameStadium = tblStadiums.fldName AND tblStadiums.fldLangID = '" & LanguageID & "'"
            ' SUBSTRING is 1-based here: characters 2 to 6 of the game type must read "Group" and
            ' character 1 must equal the group ID. For example, a type "BGroup" is picked up for
            ' group B.
            l_str = l_str & " WHERE fldYearID = '" & wkCurrCup & "' AND SUBSTRING(tblGames.fldGameType,2,5) = 'Group'"
            If Group <> "OV" Then
                l_str = l_str & " AND SUBSTRING(tblGames.fldGameType,1,1) = '"
                l_str = l_str & Group & "'"
            Else
            End If
            ' Games are listed by date, and games on the same date by game ID.
            l_str = l_str & " ORDER BY fldGameDate ASC, fldGameID ASC"
            l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
            Try
                l_rdt = l_cmd.ExecuteReader()
            Catch SqlEx As SqlServerCe.SqlCeException
            End Try
            While l_rdt.Read
                ' One nine-cell game row. Cells 0 and 6 are flag image indexes, 1 and 5 are team
                ' names, 2 and 4 are goals, 7 is place and time, and 8 is the game ID.
                l_Row = New Resco.Controls.Row(0, 1, 9)
                ' IndexOf gives the team's position in l_Teams, which equals its flag index in
                ' limgFlags; it is -1 for a team not loaded above.
                l_Row(0) = l_Teams.IndexOf(l_rdt.Item("fldTeam1ID"))

                ' Each team name is fetched with its own scalar query in the current language, so
                ' every game costs two extra queries.
                l_str = "SELECT fldTeamName FROM tblTeams WHERE fldTeamID = '" & l_rdt.Item("fldTeam1ID") & "' AND fldLangID = '"
                l_str = l_str & LanguageID & "'"
                l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
                l_Row(1) = l_cmd.ExecuteScalar.ToString
                l_Row(2) = l_rdt.Item("fldTeam1Goals").ToString.Replace("-1", "-")
                l_Row(4) = l_rdt.Item("fldTeam2Goals").ToString.Replace("-1", "-")
                l_str = "SELECT fldTeamName FROM tblTeams WHERE fldTeamID = '" & l_rdt.Item("fldTeam2ID") & "' AND fldLangID = '"
                l_str = l_str & LanguageID & "'"
                l_cmd = New SqlServerCe.SqlCeCommand(l_str, clsDBase.conDatabase)
                l_Row(5) = l_cmd.ExecuteScalar.ToString
                l_Row(6) = l_Teams.IndexOf(l_rdt.Item("fldTeam2ID"))
                ' The stored date is converted to local time and formatted with "g", the general
                ' pattern of short date plus short time.
                l_Row(7) = l_rdt.Item("fldCity") & " - " & Format(CDate(l_rdt.Item("fldGameDate")).ToLocalTime, "g")
                ' The game ID is kept in the row so ladvGroupGames_CellClick can open that game.
                l_Row(8) = l_rdt.Item("fldGameID")
                ladvGroupGames.DataRows.Add(l_Row)
            End While
            l_rdt.Close()
            l_rdt.Dispose()
        End If

        ' Cells 0 and 6 of the games template draw their numbers as images from limgFlags, which
        ' LoadData has just refilled.
        DirectCast(ladvGroupGames.Templates.Item(0).CellTemplates.Item(0), Resco.Controls.ImageCell).ImageList = limgFlags
        DirectCast(ladvGroupGames.Templates.Item(0).CellTemplates.Item(6), Resco.Controls.ImageCell).ImageList = limgFlags

        ladvGroupOverview.Visible = True
        ladvGroupGames.Visible = True
    End Sub

    ''' <summary>
    ''' Setting DialogResult on the modal form closes it and returns OK to the caller.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Opens the tapped game in frm_Game. The popup menu is closed first if it is open, so it does
    ''' not stay over the list.
    ''' </summary>
    Private Sub ladvGroupGames_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvGroupGames.CellClick
        Dim l_frmGame As frm_Game
        Dim l_fsSetup As clsFullScreen
        If cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False
            cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        End If

        e.DataRow.Selected = True
        Cursor.Current = Cursors.WaitCursor

        ' Cell 8 holds the game ID written by LoadData.
        l_frmGame = New frm_Game(CStr(e.DataRow.Item(8)))
        l_fsSetup = New clsFullScreen(l_frmGame)
        ' OK from the game form means data may have changed, so this form's lists and the main
        ' form's cup data are reloaded.
        If l_frmGame.ShowDialog() = DialogResult.OK Then
            LoadData()
            frmMain.LoadCup()
        End If
        l_frmGame.Dispose()

    End Sub

    ''' <summary>
    ''' Toggles the popup menu: Tag 1 closes it, and any other Tag value opens the main menu and
    ''' shows a single border on the button.
    ''' </summary>
    Private Sub cmdMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMenu.Click
        If cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False
            cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        Else
            advL_MenuSys.Focus()
            cmdMenu.Tag = 1
            wkMenuIndex = MenuType.mnuMain
            setMenuList()
            cmdMenu.BorderStyle = BorderStyle.FixedSingle
        End If

    End Sub

    ''' <summary>
    ''' Fills advL_MenuSys for the menu kind in wkMenuIndex and places it above the bottom buttons.
    ''' </summary>
    Private Sub setMenuList()
        PlayMenuSound(Soundtype.MenuPopUp)
        Select Case wkMenuIndex
            Case MenuType.mnuMain
                If Group.ToUpper = "OV" Then
                    ' Each menu row is 31 high, and the list's bottom edge stays at 296 in both
                    ' views: 265 + 31 for one row and 234 + 62 for two.
                    Dim l_loc As New Point(0, 265)
                    advL_MenuSys.DataRows.Clear()
                    Dim l_RowLots As New Resco.Controls.Row(0, 0, 2)
                    ' Cell 0 is an image index into frmMain.limg24, as set up in frm_Group_Load.
                    l_RowLots.Item(0) = 7
                    l_RowLots.Item(1) = clsLang.getMessage("lbl_MenEnterToss")
                    advL_MenuSys.DataRows.Insert(0, l_RowLots)
                    advL_MenuSys.Location = l_loc
                    advL_MenuSys.Height = 31
                    advL_MenuSys.Width = 180
                    advL_MenuSys.BringToFront()
                    advL_MenuSys.Focus()
                    advL_MenuSys.Visible = True
                Else
                    Dim l_loc As New Point(0, 234)
                    advL_MenuSys.DataRows.Clear()
                    Dim l_RowLots As New Resco.Controls.Row(0, 0, 2)
                    l_RowLots.Item(0) = 7
                    l_RowLots.Item(1) = clsLang.getMessage("lbl_MenEnterToss")
                    advL_MenuSys.DataRows.Insert(0, l_RowLots)
                    l_RowLots = New Resco.Controls.Row(0, 0, 2)
                    ' The reset-group entry exists only in the single-group view, so row index 1
                    ' is never offered in the overview.
                    l_RowLots.Item(0) = 8
                    l_RowLots.Item(1) = clsLang.getMessage("lbl_MenResetGroup")
                    advL_MenuSys.DataRows.Insert(1, l_RowLots)
                    advL_MenuSys.Location = l_loc
                    advL_MenuSys.Height = 62
                    advL_MenuSys.Width = 180
                    advL_MenuSys.BringToFront()
                    advL_MenuSys.Focus()
                    advL_MenuSys.Visible = True
                End If
        End Select

    End Sub 'setMenuList

    ''' <summary>
    ''' Handles a tap on a popup menu row by its row index: row 0 opens the lots dialog and row 1
    ''' resets the group. The menu state is always reset at the end, whatever was chosen.
    ''' </summary>
    Private Sub advL_MenuSys_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles advL_MenuSys.CellClick
        PlayMenuSound(Soundtype.MenuSelect)
        Select Case wkMenuIndex
            Case MenuType.mnuMain
                ' The popup is hidden before any dialog opens, so it does not show over it.
                advL_MenuSys.Visible = Not advL_MenuSys.Visible
                Select Case e.RowIndex
                    Case 0
                        Cursor.Current = Cursors.WaitCursor
                        Dim l_frmLots As frm_Lots
                        ' In the overview the lots dialog receives "All" instead of a group ID.
                        If Me.Group = "OV" Then
                            l_frmLots = New frm_Lots("All")
                        Else
                            l_frmLots = New frm_Lots(Me.Group)
                        End If
                        Dim l_fsSetup As clsFullScreen = New clsFullScreen(l_frmLots)
                        If l_frmLots.ShowDialog() = DialogResult.OK Then
                            LoadData()
                        End If

                    Case 1
                        ' Button2 makes "No" the default answer for the reset question.
                        If MessageBox.Show(clsLang.getMessage("msgQ_ResetGroup"), clsLang.getMessage("msgCapt_Info"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Application.DoEvents()
                            Cursor.Current = Cursors.WaitCursor
                            ' A progress panel is shown, and DoEvents lets it paint before the
                            ' reset blocks the UI thread.
                            pnlSetupOut.Visible = True
                            lblSetupInf.Text = clsLang.getMessage("lbl_MenResetGroup")
                            pnlSetupOut.BringToFront()
                            Application.DoEvents()
                            ' The lists are reloaded only when frmMain.ResetGroup reports success.
                            If frmMain.ResetGroup(wkCurrCup, Group) = True Then
                                LoadData()
                            End If
                            pnlSetupOut.Visible = False
                            Cursor.Current = Cursors.Default
                        End If
                End Select
        End Select
        ' Whatever row was chosen, the popup is marked closed again through the same three
        ' settings the other handlers use.
        advL_MenuSys.Visible = False
        cmdMenu.Tag = -1
        wkMenuIndex = MenuType.None
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
    End Sub 'advL_MenuSys_CellClick

    ''' <summary>
    ''' Hides the popup when it loses focus and clears the menu index and border.
    ''' </summary>
    Private Sub advL_MenuSys_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advL_MenuSys.LostFocus
        advL_MenuSys.Visible = False
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
        wkMenuIndex = MenuType.None
    End Sub 'advL_MenuSys_LostFocus

    ''' <summary>
    ''' Tapping the standings list closes the popup menu if it is open.
    ''' </summary>
    Private Sub ladvGroupOverview_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvGroupOverview.CellClick

        If cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False
            cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        End If

    End Sub

    ''' <summary>
    ''' Portrait and near-square shapes are accepted. A form whose height-to-width ratio is at most
    ''' 0.75 gets a message and a call to scrMode.ChangeMode(0); any exception here is swallowed.
    ''' </summary>
    Private Sub frm_Group_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Ratios strictly between 0.75 and 1.0 do nothing. For example, 240 by 200 gives 0.83.
            If Me.Height / Me.Width > 0.75 And Me.Height / Me.Width < 1.0 Then

            Else

                ' For example, a 320-wide, 240-high form gives exactly 0.75, fails the band above
                ' and shows the landscape message. A 240-wide, 320-high form gives 1.33 and gets
                ' nothing.
                If Me.Height / Me.Width < 1 Then
                    With clsLang
                        MessageBox.Show(.getMessage("msgInf_LandscapeNotSupported"), .getMessage("msgCapt_Info"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        scrMode.ChangeMode(0)
                    End With
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
