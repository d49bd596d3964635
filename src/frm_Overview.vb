' Shows a summary of the current cup. On load, LoadScreen reads the cup's info rows from the SQL
' Server CE database, filtered by language and cup ID, into the Resco list, then counts all games
' and finished games to fill three progress bars and their labels. After that, the Load handler
' styles the list templates and the back button. A game counts as finished when fldTeam1Goals is
' not -1, and it counts as first round when fldGameType matches '_Group'.
Imports System.Data.SqlServerCe
Imports pocketWorks.dev.ScreenMode


Partial Public Class frm_Overview

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frm_Overview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Handles pending window messages so the form can paint before the database queries block
        ' the thread.
        Application.DoEvents()

        LoadScreen()

        'Einrichten der Listen-Templates
        '------------------------------
        ladvCups.Templates(0).CellTemplates(0).BackColor = Color.Black
        ladvCups.Templates(0).CellTemplates(0).ForeColor = Color.Snow

        ladvCups.Templates(0).CellTemplates(1).BackColor = Color.Black
        ladvCups.Templates(0).CellTemplates(1).ForeColor = Color.Snow

        ' Cell 0 shows index 0 of the 24-pixel list, and cells 8, 10 and 12 show the medal indices
        ' set in LoadScreen from the 16-pixel list.
        CType(ladvCups.Templates(0).CellTemplates(0), Resco.Controls.ImageCell).ImageList = frmMain.limg24
        CType(ladvCups.Templates(0).CellTemplates(8), Resco.Controls.ImageCell).ImageList = frmMain.limg16
        CType(ladvCups.Templates(0).CellTemplates(10), Resco.Controls.ImageCell).ImageList = frmMain.limg16
        CType(ladvCups.Templates(0).CellTemplates(12), Resco.Controls.ImageCell).ImageList = frmMain.limg16

        Dim tmplCups As Resco.Controls.RowTemplate
        ' The clone keeps the cell layout of template 0 and only changes the row colours below.
        tmplCups = ladvCups.Templates(0).Clone
        ladvCups.Templates.Insert(1, tmplCups)

        ladvCups.Templates(1).BackColor = Color.Green
        ladvCups.Templates(1).ForeColor = Color.Snow

        cmdBack.Image = frmMain.limg16.Images(1)
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdBack.Text = clsLang.getMessage("cmd_Back")
    End Sub
    Private Sub LoadScreen()
        Dim wkSQLStr As String = ""
        Dim wkCmd As SqlCeCommand

        ' Only rows with both the current language and the current cup are read, so a cup missing
        ' in that language leaves the list empty.
        wkSQLStr = "SELECT * FROM tblCupInfo WHERE fldLangID = @LangID"
        wkSQLStr += " AND fldCupID = @CupID"

        wkCmd = New SqlCeCommand(wkSQLStr, clsDBase.conDatabase)
        wkCmd.Parameters.Add(New SqlCeParameter("@LangID", LanguageID))
        wkCmd.Parameters.Add(New SqlCeParameter("@CupID", wkCurrCup))

        Dim dbRead As SqlCeDataReader
        Dim wkRow As Resco.Controls.Row

        dbRead = wkCmd.ExecuteReader
        ladvCups.DataRows.Clear()

        While dbRead.Read
            ' The row gets 15 values, indices 0 to 14, in the order the template cells expect.
            wkRow = New Resco.Controls.Row(0, 1, 15)

            wkRow(0) = 0                                                                ' Icon
            wkRow(1) = dbRead("fldCupTitle")                                            ' Cup Title
            wkRow(2) = clsLang.getMessage("lbl_Country")                             ' Label Country
            wkRow(3) = dbRead("fldCupCountry")                                          ' Text Country
            wkRow(4) = clsLang.getMessage("lbl_CupStartDate")                        ' Label StartDate
            ' The stored time is converted to the device's local time and formatted with the
            ' culture's general short date and time pattern.
            wkRow(5) = Format(CDate(dbRead("fldCupStartDate")).ToLocalTime, "g")        ' Text StartDate
            wkRow(6) = clsLang.getMessage("lbl_CupEndDate")                          ' Label EndDate
            wkRow(7) = Format(CDate(dbRead("fldCupEndDate")).ToLocalTime, "g")          ' Text EndDate
            wkRow(8) = 3                                                                ' Image First
            wkRow(9) = dbRead("fldCupWinner").ToString                                  ' Text First
            wkRow(10) = 4                                                               ' Image Sec
            wkRow(11) = dbRead("fldCupSecond").ToString                                 ' Text Sec
            wkRow(12) = 5                                                               ' Image Third
            wkRow(13) = dbRead("fldCupThird").ToString                                  ' Text Third
            wkRow(14) = dbRead("fldCupID")                                              ' CupID

            ladvCups.DataRows.Add(wkRow)
        End While
        dbRead.Close()
        dbRead.Dispose()

        Dim wklngGames As Integer
        Dim wklngFirstRound As Integer
        Dim wklngLastRound
        Dim wklngCompFirstRound As Integer
        Dim wklngCompLastRound As Integer

        ' Each count query uses only @CupID, so the language parameter is dropped before they run.
        wkCmd.Parameters.Clear()
        wkCmd.Parameters.Add(New SqlCeParameter("@CupID", wkCurrCup))

        wkSQLStr = "SELECT COUNT(*) FROM tblGames WHERE fldYearID = "
        wkSQLStr += "@CupID"
        wkCmd.CommandText = wkSQLStr

        wklngGames = wkCmd.ExecuteScalar

        wkSQLStr = "SELECT COUNT(*) FROM tblGames WHERE fldYearID = "
        ' The LIKE pattern '_Group' matches any single character followed by Group, and these
        ' games are the first round.
        wkSQLStr += "@CupID AND fldGameType LIKE '_Group'"
        wkCmd.CommandText = wkSQLStr

        wklngFirstRound = wkCmd.ExecuteScalar

        ' Every game that is not a group game counts as last round. For example, 48 games with 32
        ' group games gives 16.
        wklngLastRound = wklngGames - wklngFirstRound

        wkSQLStr = "SELECT COUNT(*) FROM tblGames WHERE fldYearID = "
        wkSQLStr += "@CupID AND fldGameType LIKE '_Group' AND NOT fldTeam1Goals = -1"
        wkCmd.CommandText = wkSQLStr

        wklngCompFirstRound = wkCmd.ExecuteScalar


        wkSQLStr = "SELECT COUNT(*) FROM tblGames WHERE fldYearID = "
        ' The finished games here are a subset of the last-round games, so each bar value stays
        ' within its maximum.
        wkSQLStr += "@CupID AND NOT fldGameType LIKE '_Group' AND NOT fldTeam1Goals = -1"
        wkCmd.CommandText = wkSQLStr

        wklngCompLastRound = wkCmd.ExecuteScalar
        wkCmd.Dispose()


        ' Each Maximum is set before its Value so that the value is never larger than the current
        ' maximum.
        prgrBarFirstRound.Maximum = wklngFirstRound
        prgrBarLastRound.Maximum = wklngLastRound
        prgrBarTotal.Maximum = wklngGames

        prgrBarFirstRound.Value = wklngCompFirstRound
        prgrBarLastRound.Value = wklngCompLastRound
        ' Continuing the example, 30 finished group games and 4 finished later games put the total
        ' bar at 34 of 48.
        prgrBarTotal.Value = wklngCompFirstRound + wklngCompLastRound

        lbl_GamesOverview.Text = clsLang.getMessage("lbl_StatGames")
        lbl_FirstRound.Text = clsLang.getMessage("lbl_CountFirstRound") & " (" & wklngCompFirstRound & " / " & wklngFirstRound & ")"
        lbl_SecondRound.Text = clsLang.getMessage("lbl_CountSecondRound") & " (" & wklngCompLastRound & " / " & wklngLastRound & ")"
        lbl_TotalGames.Text = clsLang.getMessage("lbl_CountTotalGames") & " (" & prgrBarTotal.Value & " / " & wklngGames & ")"

        ' Restores the default cursor once loading is done.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' When the form was opened with ShowDialog, setting DialogResult closes it and returns
        ' Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
