Imports System.Data.SqlServerCe

Public Class frm_Game

    Private GameID As String
    Private GameType As String
    Private Team1ID As String
    Private Team2ID As String

    ''' <summary>
    ''' GameID is the match number of wkCurrCup, as held in a shortcut tag or in cell 8 of a match row.
    ''' </summary>
    Public Sub New(ByVal GameID As String)
        InitializeComponent()
        Me.GameID = GameID
    End Sub

    Private Sub frm_Game_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()

        LoadScreen()

        cmdBack.Image = frmMain.limg16.Images(1)
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdBack.Text = clsLang.getMessage("cmd_Back")
        cmdSave.Image = frmMain.limg16.Images(2)
        cmdSave.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdSave.Text = clsLang.getMessage("cmd_SaveGame")

        lblHeader.Text = clsLang.getMessage("lbl_Match") & " " & GameID

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub LoadScreen()
        Dim sSQL As String
        sSQL = "SELECT * FROM tblGames INNER JOIN tblStadiums ON tblGames.fldGameStadium = tblStadiums.fldName"
        sSQL &= " AND tblStadiums.fldLangID = @LangID"
        sSQL &= " WHERE tblGames.fldYearID = @YearID AND tblGames.fldGameID = @GameID"

        Dim cmd As New SqlCeCommand(sSQL, clsDBase.conDatabase)
        cmd.Parameters.AddWithValue("@LangID", LanguageID)
        cmd.Parameters.AddWithValue("@YearID", wkCurrCup)
        cmd.Parameters.AddWithValue("@GameID", CInt(GameID))
        Dim Reader As SqlCeDataReader = cmd.ExecuteReader()

        While Reader.Read()
            GameType = Reader("fldGameType")
            Team1ID = Reader("fldTeam1ID")
            Team2ID = Reader("fldTeam2ID")

            ' A goal count of -1 means no result and is shown as "-".
            lblTeam1.Text = GetTeamName(Team1ID)
            pbxFlag1.Image = GetFlag(Team1ID)
            txtGoals1.Text = Reader("fldTeam1Goals").ToString.Replace("-1", "-")
            lblTeam2.Text = GetTeamName(Team2ID)
            pbxFlag2.Image = GetFlag(Team2ID)
            txtGoals2.Text = Reader("fldTeam2Goals").ToString.Replace("-1", "-")
            lblPlace.Text = Reader("fldCity") & " - " & Format(CDate(Reader("fldGameDate")).ToLocalTime, "g")
        End While
        Reader.Close()
        Reader.Dispose()

    End Sub

    ''' <summary>
    ''' An empty side, "-" or any text that is not a whole number of goals gives -1 (no result).
    ''' </summary>
    Private Function GetGoals(ByVal Goals As String) As Integer
        Dim iGoals As Integer
        If Integer.TryParse(Goals.Trim, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, iGoals) Then
            Return iGoals
        End If
        Return -1
    End Function

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Cursor.Current = Cursors.WaitCursor

        ' UpdateGame stores the result before it ranks the group or moves the knockout slots, so the
        ' callers reload whatever that step returns.
        clsMatches.UpdateGame(GameType, GameID, Team1ID, GetGoals(txtGoals1.Text), Team2ID, GetGoals(txtGoals2.Text))

        Cursor.Current = Cursors.Default
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
