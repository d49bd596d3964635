' Lets the player enter score predictions (tipps) for one cup's games and stores them in tblTipp,
' together with the points each tipp earned against the known result. It also keeps the player's
' name and point values in tblTippSettings. Choosing an entry in ladvChoice runs LoadData, which
' fills ladvFinals with section headers and game rows. Clicking a game row opens the number pad,
' and Save or Cancel end that edit through the shared rowIndex, currTeam and swFirst. The settings
' panel shows totals worked out by ShowSettings, and saving it through the menu button rescales
' the points already stored. Load reads the settings first, since every query filters on the
' player name in wkTippPlayer together with wkCurrCup.
Partial Public Class frm_Tipp

#Region "Variablen ======================================================================================================="

    ''' <summary>
    ''' List kind last picked in ladvChoice: "GroupGroup", "GroupGame" or "Finals". LoadData builds
    ''' its query and its header rows from it.
    ''' </summary>
    Private finType As String
    ''' <summary>
    ''' Index in ladvFinals of the game row being edited. It is set on a cell click and read by save
    ''' and cancel to write the tipp and points back, and to take the game ID from column 8.
    ''' </summary>
    Private rowIndex As Integer
    ''' <summary>
    ''' Points for an exact score and for the right tendency (same winner, or a draw for both). They
    ''' are loaded from tblTippSettings and replaced only after SaveSettings has matched stored rows
    ''' by the old values.
    ''' </summary>
    Private PtsMatch, PtsDiff As Integer

    ''' <summary>
    ''' Which goal label the number pad writes to.
    ''' </summary>
    Private currTeam As Team

    ''' <summary>
    ''' True while the next digit should replace the label text instead of being appended. It is set
    ''' back to True whenever the pad closes, is cleared or switches team.
    ''' </summary>
    Private swFirst As Boolean = True
    ''' <summary>
    ''' Which popup menu is open. setMenuList and the menu click handler act only for mnuMain.
    ''' </summary>
    Private wkMenuIndex As MenuType

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "EVENT - PROCEDURES =============================================================================================="

    ''' <summary>
    ''' Settings are read before captions are set and before any list can be loaded. The game list
    ''' stays hidden until a list kind is picked.
    ''' </summary>
    Private Sub frm_Tipp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ladvFinals.Visible = False
        Me.lblHeader.ForeColor = Color.Snow

        LoadSettings()
        LoadCaptions()

        Application.DoEvents()
        Cursor.Current = Cursors.Default

        ' If the name is still "NOTIPPPLAYER" after LoadSettings, a settings row is created under
        ' the licence owner's name, with 5 points for an exact score and 3 for a tendency, and the
        ' settings panel is opened.
        If wkTippPlayer = "NOTIPPPLAYER" Then
            dtvTippSettings.Items("txtName").Text = License.OWNER_NAME
            ' PtsMatch and PtsDiff are set before SaveSettings, so its rescaling of stored rows
            ' maps 5 to 5 and 3 to 3 and changes nothing.
            PtsMatch = 5
            PtsDiff = 3

            With dtvTippSettings
                .Items("txtPtsMatch").Value = PtsMatch
                .Items("txtPtsDiff").Value = PtsDiff
            End With

            If SaveSettings() Then ShowSettings()
        End If
    End Sub

    ''' <summary>
    ''' Back first closes the settings panel and restores the menu caption that ShowSettings
    ''' replaced with the save caption. Only when the panel is already closed does it close the
    ''' form.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        If pnlSettings.Visible Then
            pnlSettings.Visible = False
            ladvFinals.Visible = False
            cmdMenu.Text = clsLang.getMessage("cmd_Menu")
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ladvFinals_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvFinals.CellClick
        ' Rows on template 1 hold no tipp to edit, so clicks on them are ignored.
        If e.DataRow.CurrentTemplateIndex = 1 Then Exit Sub
        rowIndex = e.RowIndex
        ' Column 5 holds the tipp as "x : y". Splitting on spaces puts x at index 0, the colon at
        ' 1 and y at 2, so "2 : 1" gives 2 and 1, and "- : -" gives "-" twice.
        Dim wkTippString As String = e.DataRow.Item(5).ToString
        Dim sep As Char() = {" "c}

        Dim wkTipp() As String = wkTippString.Split(sep)
        ' Tag keeps the value from before the edit so that cancel can restore it.
        lblTeam1Goals.Tag = wkTipp(0)
        lblTeam1Goals.Text = wkTipp(0)
        lblTeam2Goals.Tag = wkTipp(2)
        lblTeam2Goals.Text = wkTipp(2)

        ' The edit always starts on the first team's goals, highlighted green.
        Me.lblTeam1Goals_Click(ladvFinals, New System.EventArgs)

        pnlNumBlock.Location = New Point(40, 20)
        pnlNumBlock.Visible = True
        pnlNumBlock.BringToFront()
        ' The list stays disabled until save or cancel, so rowIndex cannot change in the middle of
        ' an edit.
        ladvFinals.Enabled = False
    End Sub

    Private Sub lblTeam1Goals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTeam1Goals.Click
        ' Switching from the other team while the pad is open makes the next digit replace this
        ' label's text rather than append to it.
        If pnlNumBlock.Visible And currTeam = Team.Team2 Then swFirst = True
        pnlNumBlock.Visible = True
        lblTeam2Goals.BackColor = Color.Black
        lblTeam1Goals.BackColor = Color.Green
        currTeam = Team.Team1
    End Sub

    Private Sub lblTeam2Goals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTeam2Goals.Click
        ' Same switch rule as for the first team, in the other direction.
        If pnlNumBlock.Visible And currTeam = Team.Team1 Then swFirst = True
        pnlNumBlock.Visible = True
        lblTeam1Goals.BackColor = Color.Black
        lblTeam2Goals.BackColor = Color.Green
        currTeam = Team.Team2
    End Sub

    ''' <summary>
    ''' The first digit after a reset replaces the label text, including a "-". Later digits are
    ''' appended, so pressing 1 and then 2 gives 12.
    ''' </summary>
    Private Sub Num_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEx1.Click, ButtonEx10.Click, ButtonEx2.Click, ButtonEx3.Click, ButtonEx4.Click, ButtonEx5.Click, ButtonEx6.Click, ButtonEx7.Click, ButtonEx8.Click, ButtonEx9.Click
        Select Case currTeam
            Case Team.Team1
                If swFirst Then
                    swFirst = False
                    lblTeam1Goals.Text = DirectCast(sender, OpenNETCF.Windows.Forms.ButtonEx).Text
                Else
                    lblTeam1Goals.Text = lblTeam1Goals.Text & DirectCast(sender, OpenNETCF.Windows.Forms.ButtonEx).Text
                End If

            Case Team.Team2
                If swFirst Then
                    swFirst = False
                    lblTeam2Goals.Text = DirectCast(sender, OpenNETCF.Windows.Forms.ButtonEx).Text
                Else
                    lblTeam2Goals.Text = lblTeam2Goals.Text & DirectCast(sender, OpenNETCF.Windows.Forms.ButtonEx).Text
                End If
        End Select
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Select Case currTeam
            Case Team.Team1
                ' A "-" marks the goals as not tipped. cmdSave turns it into -1.
                lblTeam1Goals.Text = "-"
                swFirst = True
            Case Team.Team2
                lblTeam2Goals.Text = "-"
                swFirst = True
        End Select
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        pnlNumBlock.Visible = False
        swFirst = True
        Select Case currTeam
            Case Team.Team1
                lblTeam1Goals.BackColor = Color.Black
            Case Team.Team2
                lblTeam2Goals.BackColor = Color.Black
        End Select

        Dim cmd As System.Data.SqlServerCe.SqlCeCommand

        Dim wkValue1, wkValue2, wkPoints As Integer
        Dim wkTippString As String
        Dim wkResult() As String
        Dim res1, res2 As Integer
        Dim sep As Char() = {" "c}

        ' A "-" label becomes "-1" and so the value -1, meaning no tipp. A label such as "3" is
        ' unchanged and gives 3.
        wkValue1 = CInt(lblTeam1Goals.Text.Replace("-", "-1"))
        wkValue2 = CInt(lblTeam2Goals.Text.Replace("-", "-1"))
        wkPoints = 0
        ' Points are given only when both goals are tipped and the game's result in column 3 is
        ' known, that is, not "- : -". Otherwise 0 is stored.
        If wkValue1 <> -1 And wkValue2 <> -1 Then
            If Not ladvFinals.DataRows(rowIndex).Item(3).ToString = "- : -" Then
                wkResult = ladvFinals.DataRows(rowIndex).Item(3).ToString.Split(sep)
                res1 = CInt(wkResult(0))
                res2 = CInt(wkResult(2))
                ' An exact score earns PtsMatch. Failing that, the same winner or a draw for both
                ' earns PtsDiff. With result 2 : 1 and 5/3 points, a tipp of 2 : 1 gives 5, 3 : 0
                ' gives 3 and 1 : 1 gives 0. An exact draw is caught by the first test.
                If res1 = wkValue1 And res2 = wkValue2 Then
                    wkPoints = PtsMatch
                ElseIf res1 > res2 And wkValue1 > wkValue2 Then
                    wkPoints = PtsDiff
                ElseIf res1 < res2 And wkValue1 < wkValue2 Then
                    wkPoints = PtsDiff
                ElseIf res1 = res2 And wkValue1 = wkValue2 Then
                    wkPoints = PtsDiff
                End If
            End If
        End If
        ' An insert is tried first. If it throws for any reason, the row for this player, cup year
        ' and game ID (column 8) is updated instead, and an exception from that update is not
        ' caught here.
        Try
            wkTippString = "INSERT INTO tblTipp (fldYearID, fldName, fldGameID, fldTeam1Tipp, fldTeam2Tipp, fldPoints) VALUES('"
            wkTippString = wkTippString & wkCurrCup & "', '" & wkTippPlayer.Replace("'", "''") & "', "
            wkTippString = wkTippString & ladvFinals.DataRows(rowIndex).Item(8) & ", "
            wkTippString = wkTippString & wkValue1 & ", "
            wkTippString = wkTippString & wkValue2 & ", "
            wkTippString = wkTippString & wkPoints & ")"
            cmd = New System.Data.SqlServerCe.SqlCeCommand(wkTippString, clsDBase.conDatabase)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            wkTippString = "UPDATE tblTipp SET fldTeam1Tipp = "
            wkTippString = wkTippString & wkValue1 & ", fldTeam2Tipp = "
            wkTippString = wkTippString & wkValue2 & ", fldPoints = "
            wkTippString = wkTippString & wkPoints & " WHERE fldName = '"
            wkTippString = wkTippString & wkTippPlayer.Replace("'", "''") & "' AND fldYearID = '"
            wkTippString = wkTippString & wkCurrCup & "' AND fldGameID = "
            wkTippString = wkTippString & ladvFinals.DataRows(rowIndex).Item(8)
            cmd = New System.Data.SqlServerCe.SqlCeCommand(wkTippString, clsDBase.conDatabase)
            cmd.ExecuteNonQuery()
        End Try

        ' The grid row is set to what was stored, with -1 shown again as "-".
        ladvFinals.DataRows(rowIndex).Item(7) = wkPoints
        ladvFinals.DataRows(rowIndex).Item(5) = lblTeam1Goals.Text.Replace("-1", "-") & " : " & lblTeam2Goals.Text.Replace("-1", "-")
        ladvFinals.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the current team's label is reset from its Tag. The grid row, however, is rebuilt from
    ''' both Tags, so anything typed for either team is dropped from the list.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        pnlNumBlock.Visible = False
        swFirst = True
        Select Case currTeam
            Case Team.Team1
                If lblTeam1Goals.Tag = "-1" Then
                    lblTeam1Goals.Text = "-"
                Else
                    lblTeam1Goals.Text = lblTeam1Goals.Tag
                End If
                lblTeam1Goals.BackColor = Color.Black
            Case Team.Team2
                If lblTeam2Goals.Tag = "-1" Then
                    lblTeam2Goals.Text = "-"
                Else
                    lblTeam2Goals.Text = lblTeam2Goals.Tag
                End If
                lblTeam2Goals.BackColor = Color.Black
        End Select
        ladvFinals.DataRows(rowIndex).Item(5) = lblTeam1Goals.Tag.ToString.Replace("-1", "-") & " : " & lblTeam2Goals.Tag.ToString.Replace("-1", "-")
        ladvFinals.Enabled = True
    End Sub

#End Region
#Region "PRIVATE FUNCTIONS ==============================================================================================="

    ''' <summary>
    ''' Reads every row of tblTippSettings without a filter, so if there are several, the last one
    ''' read wins. With no rows, wkTippPlayer, PtsMatch and PtsDiff keep their previous values.
    ''' </summary>
    Private Sub LoadSettings()
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim dr As System.Data.SqlServerCe.SqlCeDataReader

        Dim wkCommand As String = "SELECT * FROM tblTippSettings"
        cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
        dr = cmd.ExecuteReader()
        While dr.Read()
            wkTippPlayer = dr.Item("fldName").ToString
            PtsMatch = CInt(dr.Item("fldPtsMatch"))
            PtsDiff = CInt(dr.Item("fldPtsDiff"))
            With dtvTippSettings
                .Items("txtName").Text = dr.Item("fldName").ToString
                .Items("txtPtsMatch").Value = dr.Item("fldPtsMatch")
                .Items("txtPtsDiff").Value = dr.Item("fldPtsDiff")
            End With
        End While
        dr.Close()
        dr.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the name and point values from the settings panel, carries the stored tipps over to
    ''' the new name and values, and then redisplays the panel. It always returns True; a failing
    ''' query or conversion throws instead.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand

        Dim wkCommand As String
        ' Point values are read as text from the panel. Text that is not numeric makes CInt throw
        ' before anything is written.
        Dim wkPtsMatch As Integer = CInt(dtvTippSettings.Items("txtPtsMatch").Text)
        Dim wkPtsDiff As Integer = CInt(dtvTippSettings.Items("txtPtsDiff").Text)

        ' A new player gets a settings row. Otherwise the row, and the player's tipp rows, are found
        ' by the old name before the name is replaced.
        If wkTippPlayer = "NOTIPPPLAYER" Then
            wkCommand = "INSERT INTO tblTippSettings (fldYearID, fldName, fldPtsMatch, fldPtsDiff) VALUES ('"
            wkCommand = wkCommand & wkCurrCup & "', '"
            wkCommand = wkCommand & dtvTippSettings.Items("txtName").Text.Replace("'", "''") & "', "
            wkCommand = wkCommand & wkPtsMatch & ", "
            wkCommand = wkCommand & wkPtsDiff & ")"
            cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
            cmd.ExecuteNonQuery()
            wkTippPlayer = dtvTippSettings.Items("txtName").Text
        Else
            wkCommand = "UPDATE tblTippSettings SET fldName = '"
            wkCommand = wkCommand & dtvTippSettings.Items("txtName").Text.Replace("'", "''") & "', fldPtsMatch = "
            wkCommand = wkCommand & wkPtsMatch & ", fldPtsDiff = "
            wkCommand = wkCommand & wkPtsDiff & " WHERE fldYearID = '"
            wkCommand = wkCommand & wkCurrCup & "' AND fldName = '"
            wkCommand = wkCommand & wkTippPlayer.Replace("'", "''") & "'"
            cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
            cmd.ExecuteNonQuery()
            ' Renaming also moves the player's tipp rows for this cup year to the new name, so
            ' that the totals and game lists still find them.
            cmd = New System.Data.SqlServerCe.SqlCeCommand("UPDATE tblTipp SET fldName = @NewName WHERE fldYearID = @YearID AND fldName = @OldName", clsDBase.conDatabase)
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@NewName", dtvTippSettings.Items("txtName").Text))
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@YearID", wkCurrCup))
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@OldName", wkTippPlayer))
            cmd.ExecuteNonQuery()
            wkTippPlayer = dtvTippSettings.Items("txtName").Text
        End If

        wkCommand = "UPDATE tblTipp SET fldPoints = -"
        wkCommand = wkCommand & wkPtsMatch & " WHERE fldYearID = '"
        wkCommand = wkCommand & wkCurrCup & "' AND fldName = '"
        wkCommand = wkCommand & wkTippPlayer.Replace("'", "''") & "' AND fldPoints = "
        ' Tipp rows are matched by their stored points, so the old PtsMatch and PtsDiff must still
        ' be in place here. With old 5/3 and new 4/2, rows holding 5 become 4 and rows holding 3
        ' become 2. Rows with 0 points are left alone. The exact-score rows are held negative
        ' until both updates are done, so that with old 5/3 and new 3/1 they are not taken for
        ' tendency rows.
        wkCommand = wkCommand & PtsMatch
        cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        wkCommand = "UPDATE tblTipp SET fldPoints = "
        wkCommand = wkCommand & wkPtsDiff & " WHERE fldYearID = '"
        wkCommand = wkCommand & wkCurrCup & "' AND fldName = '"
        wkCommand = wkCommand & wkTippPlayer.Replace("'", "''") & "' AND fldPoints = "
        wkCommand = wkCommand & PtsDiff
        cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        ' Every row of this player and year with negative points is flipped, which turns the rows
        ' held at minus the new PtsMatch into the new PtsMatch.
        cmd = New System.Data.SqlServerCe.SqlCeCommand("UPDATE tblTipp SET fldPoints = -fldPoints WHERE fldYearID = @YearID AND fldName = @Name AND fldPoints < 0", clsDBase.conDatabase)
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@YearID", wkCurrCup))
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@Name", wkTippPlayer))
        cmd.ExecuteNonQuery()

        ' From here on, cmdSave scores new tipps with the new values.
        PtsMatch = wkPtsMatch
        PtsDiff = wkPtsDiff

        ShowSettings()
        Return True
    End Function

    ''' <summary>
    ''' Shows the settings panel over the form and switches the menu button to its save caption. It
    ''' then fills dtvScore with tipp counts and point totals for this player and cup year, split
    ''' into the group stage and the later rounds.
    ''' </summary>
    Private Sub ShowSettings()
        pnlSettings.Location = New Point(0, 0)
        pnlSettings.BringToFront()
        pnlSettings.Visible = True
        cmdMenu.Text = clsLang.getMessage("cmd_SaveGame")


        Dim wkPointsVorrunde, wkPointsEndrunde, wkPointsTotal, wkTippsVorrunde, wkTippsEndrunde As Integer
        Dim wkCommand, wkGameType As String
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim dr As System.Data.SqlServerCe.SqlCeDataReader

        wkPointsVorrunde = 0
        wkPointsEndrunde = 0
        wkPointsTotal = 0
        wkTippsVorrunde = 0
        wkTippsEndrunde = 0

        wkCommand = "SELECT * FROM tblTipp WHERE fldYearID = '"
        wkCommand = wkCommand & wkCurrCup & "' AND fldName = '"
        ' Rows with fldTeam1Tipp = -1 are not counted as tipps.
        wkCommand = wkCommand & wkTippPlayer.Replace("'", "''") & "' AND NOT fldTeam1Tipp = -1 ORDER BY fldGameID ASC"
        cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)

        dr = cmd.ExecuteReader()
        While dr.Read()
            wkPointsTotal += dr.Item("fldPoints")
            wkCommand = "SELECT fldGameType FROM tblGames WHERE fldYearID = '"
            wkCommand = wkCommand & wkCurrCup & "' AND fldGameID = "
            wkCommand = wkCommand & dr.Item("fldGameID")
            cmd.CommandText = wkCommand
            ' Game types are one leading character followed by a stage name, so dropping the first
            ' character of a group type leaves "Group". Any other type, such as "8F", counts
            ' toward the later rounds.
            wkGameType = cmd.ExecuteScalar.ToString.Substring(1)

            If wkGameType = "Group" Then
                wkPointsVorrunde += dr.Item("fldPoints")
                wkTippsVorrunde += 1
            Else
                wkPointsEndrunde += dr.Item("fldPoints")
                wkTippsEndrunde += 1
            End If
        End While
        dr.Close()
        dr.Dispose()

        With dtvScore
            .Items("txtStage1Count").Text = wkTippsVorrunde
            .Items("txtStage1Pts").Text = wkPointsVorrunde
            .Items("txtStage2Count").Text = wkTippsEndrunde
            .Items("txtStage2Pts").Text = wkPointsEndrunde
            .Items("txtPtsTotal").Text = wkPointsTotal
        End With

        ' If the stored name differs from the licence owner's, the settings are saved under the
        ' owner's name, which also renames the tipp rows. SaveSettings calls ShowSettings again,
        ' but by then it has set wkTippPlayer to the owner's name, so this branch is not entered a
        ' second time.
        If wkTippPlayer <> License.OWNER_NAME Then
            dtvTippSettings.Items("txtName").Text = License.OWNER_NAME
            SaveSettings()
            wkTippPlayer = License.OWNER_NAME
        End If

    End Sub

    ''' <summary>
    ''' Sets button images and all captions from clsLang. It also adds the three list choices, whose
    ''' row order ladvChoice_CellClick maps to list kinds.
    ''' </summary>
    Private Sub LoadCaptions()
        Me.cmdBack.Image = frmMain.limg16.Images(1)
        Me.cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu.Image = frmMain.limg16.Images(2)
        Me.cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft

        Me.cmdMenu.Text = clsLang.getMessage("cmd_Menu")
        Me.cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        Me.cmdBack.Text = clsLang.getMessage("cmd_Back")

        With clsLang
            Me.lblTippSettings.Text = .getMessage("lbl_TippSettings")
            Me.lblTippScore.Text = .getMessage("lbl_TippScore")
            Me.lblScoreSettings.Text = .getMessage("lbl_ScoreSettings")

            dtvTippSettings.Items("txtName").Label = .getMessage("txt_Name")
            dtvTippSettings.Items("txtPtsMatch").Label = .getMessage("txt_PtsMatch")
            dtvTippSettings.Items("txtPtsDiff").Label = .getMessage("txt_PtsDiff")

            dtvScore.Items("txtStage1Count").Label = .getMessage("txt_Stage1TippCount")
            dtvScore.Items("txtStage1Pts").Label = .getMessage("txt_Stage1Pts")
            dtvScore.Items("txtStage2Count").Label = .getMessage("txt_Stage2TippCount")
            dtvScore.Items("txtStage2Pts").Label = .getMessage("txt_Stage2Pts")
            dtvScore.Items("txtPtsTotal").Label = .getMessage("txt_PtsTotal")

            ' Column 0 is an image index into frmMain.limg24, which is set as the cell's image
            ' list below. Column 1 is the caption.
            Dim wkRow2 As New Resco.Controls.Row(0, 0, 2)
            wkRow2(0) = 5
            wkRow2(1) = .getMessage("lbl_AdvTipp_GroupByGroup")
            ladvChoice.DataRows.Add(wkRow2)

            wkRow2 = New Resco.Controls.Row(0, 0, 2)
            wkRow2(0) = 5
            wkRow2(1) = .getMessage("lbl_AdvTipp_GroupByGame")
            ladvChoice.DataRows.Add(wkRow2)

            wkRow2 = New Resco.Controls.Row(0, 0, 2)
            wkRow2(0) = 5
            wkRow2(1) = .getMessage("lbl_AdvTipp_Finals")
            ladvChoice.DataRows.Add(wkRow2)
        End With

        CType(ladvChoice.Templates.Item(0).CellTemplates(0), Resco.Controls.ImageCell).ImageList = frmMain.limg24
        CType(Me.advL_MenuSys.Templates(0).CellTemplates(0), Resco.Controls.ImageCell).ImageList = frmMain.limg24

    End Sub

    ''' <summary>
    ''' Rebuilds ladvFinals for the chosen list kind. One query over tblGames for the cup year
    ''' supplies the games, and header rows are inserted as the grouping value changes. Each game
    ''' gets a row with teams, result, and the player's stored tipp and points.
    ''' </summary>
    Private Sub LoadData(ByVal fintype As String)
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ladvFinals.Visible = False
        pbxBack.Visible = True
        Application.DoEvents()

        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim dr, dr2 As System.Data.SqlServerCe.SqlCeDataReader

        Dim id As String
        Dim wkGroup As String

        Dim wkRowTemplate As Resco.Controls.RowTemplate
        ' A green copy of the first row template is added on every call.
        wkRowTemplate = ladvFinals.Templates(0).Clone
        wkRowTemplate.BackColor = Color.Green
        wkRowTemplate.ForeColor = Color.Snow
        Me.ladvFinals.Templates.Add(wkRowTemplate)

        ladvFinals.DataRows.Clear()

        Dim wkRow As Resco.Controls.Row

        Dim wkCommand As String
        If fintype = "GroupGroup" Then
            wkCommand = "SELECT * FROM tblGames"
            ' LIKE '_Group' matches exactly one character followed by Group, which selects the
            ' group-stage games. The finals query takes all other types.
            wkCommand = wkCommand & " WHERE fldYearID = '" & wkCurrCup & "' AND " & _
                    "fldGameType LIKE '_Group'"
            wkCommand = wkCommand & " ORDER BY fldGameType ASC, fldGameDate ASC"
        ElseIf fintype = "GroupGame" Then
            wkCommand = "SELECT * FROM tblGames"
            wkCommand = wkCommand & " WHERE fldYearID = '" & wkCurrCup & "' AND " & _
                    "fldGameType LIKE '_Group'"
            wkCommand = wkCommand & " ORDER BY fldGameID ASC"
        Else
            wkCommand = "SELECT * FROM tblGames"
            wkCommand = wkCommand & " WHERE fldYearID = '" & wkCurrCup & "' AND " & _
                    "NOT fldGameType LIKE '_Group'"
            wkCommand = wkCommand & " ORDER BY fldGameDate ASC, fldGameID ASC"
        End If


        cmd = New System.Data.SqlServerCe.SqlCeCommand(wkCommand, clsDBase.conDatabase)
        Try
            dr = cmd.ExecuteReader(CommandBehavior.Default)
        Catch ex As System.Data.SqlServerCe.SqlCeException
        End Try

        ' The first header is added before reading: group "A" for the group list, games 1 - 6 for
        ' the game list, and the round of 16 for the finals list, whose starting type is "8F".
        If fintype = "GroupGroup" Then
            wkGroup = "A"
            wkRow = New Resco.Controls.Row(1, 1, 1)
            wkRow.Item(0) = clsLang.getMessage("lbl_Group") & ": " & "A"
            ladvFinals.DataRows.Add(wkRow)
        ElseIf fintype = "GroupGame" Then
            ' wkGroup holds the first game ID of the current block of six as text, and CDbl
            ' converts it for comparison.
            wkGroup = 1
            wkRow = New Resco.Controls.Row(1, 1, 1)
            wkRow.Item(0) = clsLang.getMessage("lbl_Games") & ": " & "1 - 6"
            ladvFinals.DataRows.Add(wkRow)
        Else
            wkRow = New Resco.Controls.Row(1, 1, 1)
            wkRow.Item(0) = clsLang.getMessage("lbl_Round16")
            id = "8F"
            ladvFinals.DataRows.Add(wkRow)
        End If

        While dr.Read
            If fintype = "GroupGroup" Then
                ' A new group header is added whenever the first character of the game type
                ' changes. Rows are sorted by game type, so each group gets one header.
                If dr.Item("fldGameType").ToString.Substring(0, 1) <> wkGroup Then
                    wkGroup = dr.Item("fldGameType").ToString.Substring(0, 1)
                    wkRow = New Resco.Controls.Row(1, 1, 1)
                    wkRow.Item(0) = clsLang.getMessage("lbl_Group") & ": " & wkGroup
                    ladvFinals.DataRows.Add(wkRow)
                End If
            ElseIf fintype = "GroupGame" Then
                ' A header starts when the game ID equals the block start plus 6. Starting at 1,
                ' game 7 adds "7 - 12" and moves the start to 7, and then game 13 adds "13 - 18".
                If dr.Item("fldGameID") = CDbl(wkGroup) + 6.0 Then
                    wkGroup = CDbl(wkGroup) + 6.0
                    wkRow = New Resco.Controls.Row(1, 1, 1)
                    wkRow.Item(0) = clsLang.getMessage("lbl_Games") & ": " & wkGroup & " - " & CDbl(wkGroup) + 5.0
                    ladvFinals.DataRows.Add(wkRow)
                End If
            Else
                ' A header is added when the game type changes, with a caption chosen by the new
                ' type: 4F, 2F, 3rd or Fin.
                If Not id = dr.Item("fldGameType") Then
                    id = dr.Item("fldGameType")
                    If id = "4F" Then
                        wkRow = New Resco.Controls.Row(1, 1, 1)
                        wkRow.Item(0) = clsLang.getMessage("lbl_QuartFin")
                    ElseIf id = "2F" Then
                        wkRow = New Resco.Controls.Row(1, 1, 1)
                        wkRow.Item(0) = clsLang.getMessage("lbl_SemiFin")
                    ElseIf id = "3rd" Then
                        wkRow = New Resco.Controls.Row(1, 1, 1)
                        wkRow.Item(0) = clsLang.getMessage("lbl_3rdPlace")
                    ElseIf id = "Fin" Then
                        wkRow = New Resco.Controls.Row(1, 1, 1)
                        wkRow.Item(0) = clsLang.getMessage("lbl_Final")
                    End If
                    ladvFinals.DataRows.Add(wkRow)
                End If
            End If

            Dim wkTeam1 As String = GetTeamName(CStr(dr.Item("fldTeam1ID")), True)
            Dim wkTeam2 As String = GetTeamName(CStr(dr.Item("fldTeam2ID")), True)
            ' Game rows have 10 columns: 0 match label; 1 shortened team names; 2 and 3 result
            ' label and score; 4 and 5 tipp label and tipp; 6 and 7 points label and points; 8
            ' game ID used by cmdSave; 9 full team names.
            Dim wkNewRow As New Resco.Controls.Row(2, 2, 10)
            wkNewRow.Item(0) = clsLang.getMessage("lbl_Match") & " " & dr.Item("fldGameID") & ":"
            ' Names longer than 11 characters are cut to 10, and the first team's gets a dot. A
            ' 12-character name shows its first 10 characters and ".", while an 11-character name
            ' stays whole.
            If wkTeam1.Length > 11 Then
                wkNewRow.Item(1) = wkTeam1.Substring(0, 10) & ". : "
            Else
                wkNewRow.Item(1) = wkTeam1 & " : "
            End If
            If wkTeam2.Length > 11 Then
                wkNewRow.Item(1) &= wkTeam2.Substring(0, 10)
            Else
                wkNewRow.Item(1) &= wkTeam2
            End If
            wkNewRow.Item(9) = wkTeam1 & " : " & wkTeam2
            wkNewRow.Item(2) = clsLang.getMessage("txt_Result") & ":"
            wkNewRow.Item(3) = dr.Item("fldTeam1Goals").ToString.Replace("-1", "-") & " : " & dr.Item("fldTeam2Goals").ToString.Replace("-1", "-")
            wkNewRow.Item(4) = clsLang.getMessage("txt_Tipp") & ":"
            wkNewRow.Item(5) = "- : -"
            wkNewRow.Item(6) = clsLang.getMessage("txt_TippPoints") & ":"
            wkNewRow.Item(7) = ""
            wkNewRow.Item(8) = dr.Item("fldGameID")

            ' Without a stored tipp the row keeps "- : -" and empty points. A stored -1 is shown
            ' as "-".
            wkCommand = "SELECT * FROM tblTipp WHERE fldYearID = '" & wkCurrCup
            wkCommand = wkCommand & "' AND fldName = '" & wkTippPlayer.Replace("'", "''")
            wkCommand = wkCommand & "' AND fldGameID = " & dr.Item("fldGameID")
            cmd.CommandText = wkCommand
            dr2 = cmd.ExecuteReader

            While dr2.Read
                wkNewRow.Item(5) = dr2.Item("fldTeam1Tipp").ToString.Replace("-1", "-") & " : " & dr2.Item("fldTeam2Tipp").ToString.Replace("-1", "-")
                wkNewRow.Item(7) = dr2.Item("fldPoints")
            End While
            dr2.Close()
            dr2.Dispose()


            ladvFinals.DataRows.Add(wkNewRow)
        End While
        dr.Close()
        dr.Dispose()

        Me.ladvFinals.Visible = True
        Me.pbxBack.Visible = False
        Cursor.Current = Cursors.Default
    End Sub

#End Region

    Private Enum Team
        Team1 = 0
        Team2 = 1
    End Enum

    Private Enum MenuType
        None = 0
        mnuMain = 1
    End Enum

    ''' <summary>
    ''' While the settings panel is open, this button saves. Equal point values are refused, because
    ''' stored exact-score and tendency rows could then not be told apart when SaveSettings rescales
    ''' them.
    ''' </summary>
    Private Sub cmdMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenu.Click
        If pnlSettings.Visible Then
            If dtvTippSettings.Items("txtPtsMatch").Text = dtvTippSettings.Items("txtPtsDiff").Text Then
                With clsLang
                    MessageBox.Show(.getMessage("msgErr_PointsNotEqual"), .getMessage("msgCapt_Info"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End With
                Exit Sub
            End If
            If SaveSettings() Then
                With clsLang
                    MessageBox.Show(.getMessage("msgInf_SettingsSaved"), .getMessage("msgCapt_Info"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                End With
            End If
            Exit Sub
        End If

        ' Otherwise the button toggles the popup menu, with Tag 1 meaning open and -1 meaning
        ' closed.
        If CInt(cmdMenu.Tag) = 1 Then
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
    ''' Builds the popup for the current menu kind. The main menu has one row, so its height is one
    ''' 30-pixel row plus 1.
    ''' </summary>
    Private Sub setMenuList()
        PlayMenuSound(Soundtype.MenuPopUp)

        Select Case wkMenuIndex
            Case MenuType.mnuMain
                Dim loc As Point = New Point(0, 265)

                Me.advL_MenuSys.DataRows.Clear()

                Dim wkRow As New Resco.Controls.Row(0, 0, 2)
                wkRow(0) = 10
                wkRow(1) = clsLang.getMessage("lbl_MenTippSettings")
                Me.advL_MenuSys.DataRows.Insert(0, wkRow)

                advL_MenuSys.Location = loc
                advL_MenuSys.Height = (1 * 30) + 1
                advL_MenuSys.Width = 180
                advL_MenuSys.BringToFront()
                advL_MenuSys.Focus()
                advL_MenuSys.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 0 of the main menu opens the settings panel. Afterwards the menu is hidden and its state
    ''' reset whichever row was clicked.
    ''' </summary>
    Private Sub advL_MenuSys_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles advL_MenuSys.CellClick
        PlayMenuSound(Soundtype.MenuSelect)

        Select Case wkMenuIndex
            Case MenuType.mnuMain
                advL_MenuSys.Visible = Not advL_MenuSys.Visible
                Select Case e.RowIndex
                    Case 0
                        ShowSettings()
                End Select
        End Select
        Me.advL_MenuSys.Visible = False
        cmdMenu.Tag = -1
        wkMenuIndex = MenuType.None
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
    End Sub

    ''' <summary>
    ''' Losing focus hides the menu but leaves cmdMenu.Tag at 1. The next button click then only
    ''' sets the Tag back to -1, and a second click reopens the menu.
    ''' </summary>
    Private Sub advL_MenuSys_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advL_MenuSys.LostFocus
        Me.advL_MenuSys.Visible = False
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
        wkMenuIndex = MenuType.None
    End Sub

    ''' <summary>
    ''' Row order matches the three choices added in LoadCaptions. Any row after the second loads
    ''' the finals list.
    ''' </summary>
    Private Sub ladvChoice_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvChoice.CellClick
        Select Case e.RowIndex
            Case 0
                finType = "GroupGroup"
            Case 1
                finType = "GroupGame"
            Case Else
                finType = "Finals"
        End Select
        LoadData(finType)
    End Sub
End Class
