Imports System.Data.SqlServerCe
Imports Resco.Controls

''' <summary>
''' Shows one knockout round's games as a grid, with both teams' flags, names, goals, city and local
''' kick-off time. The constructor stores the round code, which picks the header and filters the
''' query. Load sets captions and then calls LoadData, which rebuilds the rows and flag images from
''' the database. Clicking a row opens the game form full screen, and an OK result reloads this list
''' and the main form's cup.
''' </summary>
Public Class frm_Finals

    ''' <summary>
    ''' Round code from the constructor; "8F" and "4F" choose their own headers, and any other value
    ''' gets the semi-final header. It is also matched against fldGameType.
    ''' </summary>
    Private finType As String

    Public Sub New(ByVal GroupID As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        finType = GroupID

    End Sub

#Region "Form Load"
    Private Sub frm_Finals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Init Objects
        ladvFinals.Visible = False

        ' Init Language
        If finType = "8F" Then
            lblHeader.Text = clsLang.getMessage("lbl_Round16OV")
        ElseIf finType = "4F" Then
            lblHeader.Text = clsLang.getMessage("lbl_QuartFinOV")
        Else
            lblHeader.Text = clsLang.getMessage("lbl_SemiFinOV")
        End If
        lblHeader.ForeColor = Color.Snow

        ' Init Buttons
        cmdBack.Image = frmMain.limg16.Images(1)
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdMenu.Image = frmMain.limg16.Images(2)
        cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdMenu.Text = clsLang.getMessage("cmd_Menu")
        ' This sets cmdBack's alignment again after the MiddleLeft above, so the back icon ends up
        ' on the right.
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdBack.Text = clsLang.getMessage("cmd_Back")

        ' Lets pending paint messages run so the captions show before the query starts.
        Application.DoEvents()

        LoadData()

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub LoadData()

        ' Init Rowtemplate for highlighting
        Dim rowTemplateHeader As Resco.Controls.RowTemplate
        ' The clone keeps template 0's cell layout, and only its colours change.
        rowTemplateHeader = ladvFinals.Templates(0).Clone
        rowTemplateHeader.BackColor = Color.Green
        rowTemplateHeader.ForeColor = Color.Snow
        ladvFinals.Templates.Add(rowTemplateHeader)

        ' Init Objects
        ladvFinals.DataRows.Clear()

        ' Init Filters
        Dim sSQL As String = "SELECT * FROM tblGames INNER JOIN tblStadiums ON tblGames.fldGameStadium = tblStadiums.fldName"
        ' The language test sits in the join condition, so only stadium rows in the current
        ' language are joined.
        sSQL &= " AND tblStadiums.fldLangID = ? WHERE fldYearID = ? AND fldGameType = ?"
        sSQL &= " ORDER BY fldGameDate ASC, fldGameID ASC"

        Dim cmdFinals As New Data.SqlServerCe.SqlCeCommand(sSQL, clsDBase.conDatabase)
        ' The ? markers are filled by position, so the Add order must stay language, year, game
        ' type.
        cmdFinals.Parameters.Add(New Data.SqlServerCe.SqlCeParameter("LangID", LanguageID))
        cmdFinals.Parameters.Add(New Data.SqlServerCe.SqlCeParameter("YearID", wkCurrCup))
        cmdFinals.Parameters.Add(New Data.SqlServerCe.SqlCeParameter("GameType", finType))
        Dim Reader As Data.SqlServerCe.SqlCeDataReader
        Try
            Reader = cmdFinals.ExecuteReader
        Catch Except As Data.SqlServerCe.SqlCeException
        End Try

        ' Init Milestones
        limgFlags.Images.Clear()
        ' alKeys grows in step with limgFlags, with one key per image added, so a team's index in
        ' alKeys is also its flag's image index.
        Dim alKeys As New ArrayList
        While Reader.Read

            ' A team with no matching flag file gets NONE.jpg.
            If IO.File.Exists(sAppPath & "\Flags\" & Reader.Item("fldTeam1ID") & ".jpg") Then
                limgFlags.Images.Add(New Bitmap(sAppPath & "\Flags\" & Reader.Item("fldTeam1ID").ToString & ".jpg"))
            Else
                limgFlags.Images.Add(New Bitmap((sAppPath & "\Flags\NONE.jpg").Replace("\", IO.Path.DirectorySeparatorChar)))
            End If
            alKeys.Add(Reader.Item("fldTeam1ID"))
            If IO.File.Exists(sAppPath & "\Flags\" & Reader.Item("fldTeam2ID") & ".jpg") Then
                limgFlags.Images.Add(New Bitmap(sAppPath & "\Flags\" & Reader.Item("fldTeam2ID").ToString & ".jpg"))
            Else
                limgFlags.Images.Add(New Bitmap((sAppPath & "\Flags\NONE.jpg").Replace("\", IO.Path.DirectorySeparatorChar)))
            End If
            alKeys.Add(Reader.Item("fldTeam2ID"))

            Dim irow As New Resco.Controls.Row(0, 1, 9)
            ' IndexOf returns the first match, which is fine because a repeated team has the same
            ' flag. For teams A,B then C,A, alKeys is [A,B,C,A], and A maps to image 0.
            irow.Item(0) = alKeys.IndexOf(Reader.Item("fldTeam1ID"))
            irow.Item(1) = GetTeamName(CStr(Reader.Item("fldTeam1ID")), True)
            ' A stored goal count of -1 is shown as "-".
            irow.Item(2) = Reader.Item("fldTeam1Goals").ToString.Replace("-1", "-")
            irow.Item(4) = Reader.Item("fldTeam2Goals").ToString.Replace("-1", "-")
            irow.Item(5) = GetTeamName(CStr(Reader.Item("fldTeam2ID")), True)
            irow.Item(6) = alKeys.IndexOf(Reader.Item("fldTeam2ID"))
            ' The game date is converted to local time and formatted with "g", the general short
            ' date and time.
            irow.Item(7) = Reader.Item("fldCity") & " - " & Format(CDate(Reader.Item("fldGameDate")).ToLocalTime, "g")
            ' The game ID is kept in column 8 so CellClick can open that game.
            irow.Item(8) = Reader.Item("fldGameID")

            ladvFinals.DataRows.Add(irow)
        End While

        Reader.Close()
        Reader.Dispose()

        ' Init display
        ladvFinals.Visible = True
        pbxBack.Visible = False

        ' Set flag displays handled by ImageList
        CType(ladvFinals.Templates(0).CellTemplates(0), Resco.Controls.ImageCell).ImageList = limgFlags
        CType(ladvFinals.Templates(0).CellTemplates(6), Resco.Controls.ImageCell).ImageList = limgFlags

    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        ' Setting DialogResult closes this modal form and reports OK to whoever showed it.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub ladvFinals_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvFinals.CellClick

        e.DataRow.Selected = True
        Cursor.Current = Cursors.WaitCursor

        ' The game ID stored in column 8 by LoadData identifies which game to open.
        Dim frmGame As New frm_Game(CStr(e.DataRow(8)))
        ' The game form is made full screen before ShowDialog displays it.
        Dim fsGame As clsFullScreen = New clsFullScreen(frmGame)

        If frmGame.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' An OK result triggers a reload so that changes made in the game form show here and
            ' on the main form.
            LoadData()
            frmMain.LoadCup()

        End If
        ' ShowDialog does not dispose the form, so it is disposed here.
        frmGame.Dispose()

    End Sub

#End Region


End Class
