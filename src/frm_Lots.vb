''' <summary>
''' Lets the user settle tied group places by drawing lots for the current cup year held in
''' wkCurrCup. LoadScreen reads tblToss, either for all groups when ShowType is "All" or for the
''' single group whose ID is ShowType, and fills the list with a header row per group and one team
''' row per entry, each team row on its own cloned template. Clicking one of the four place cells
''' marks it as that team's drawn place, limited to the places the team shares with same-rank teams,
''' and records the group in EditedGroups. Saving writes every marked place to tblToss and
''' tblGroups, then recalculates the ranking of each edited group.
''' </summary>
Public Class frm_Lots

    Private ShowType As String
    ''' <summary>
    ''' Group IDs whose places were changed by a click, kept without duplicates; SaveData
    ''' recalculates rankings only for these groups.
    ''' </summary>
    Private EditedGroups As New ArrayList

    Public Sub New(ByVal Type As String)
        InitializeComponent()
        ShowType = Type
    End Sub

    Private Sub frm_Lots_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets pending window messages run, so the form can paint before the database load starts.
        Application.DoEvents()

        LoadScreen()

        ladvCups.Templates(0).CellTemplates(0).BackColor = Color.Black
        ladvCups.Templates(0).CellTemplates(0).ForeColor = Color.Snow

        cmdBack.Image = frmMain.limg16.Images(1)
        cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdBack.Text = clsLang.getMessage("cmd_Back")
        cmdSave.Text = clsLang.getMessage("cmd_SaveGame")
        cmdSave.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft

        lblHeader.Text = clsLang.getMessage("lbl_MenEnterToss")

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub LoadScreen()
        detView.Visible = False

        Dim cmd As System.Data.SqlServerCe.SqlCeCommand
        Dim wkGroup As String
        Dim SQLString As String

        ' Rows are ordered by group, so that all teams of one group come together under a single
        ' header row.
        If ShowType = "All" Then
            SQLString = "SELECT * FROM tblToss WHERE fldYearID = @YearID"
            SQLString = SQLString & " ORDER BY fldGroupID ASC"
        Else
            SQLString = "SELECT * FROM tblToss WHERE fldYearID = @YearID"
            SQLString = SQLString & " AND fldGroupID = @GroupID"
            SQLString = SQLString & " ORDER BY fldGroupID ASC"
        End If

        cmd = New System.Data.SqlServerCe.SqlCeCommand(SQLString, clsDBase.conDatabase)
        cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@YearID", wkCurrCup))
        If Not ShowType = "All" Then
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@GroupID", ShowType))
        End If
        Dim myDataReader As System.Data.SqlServerCe.SqlCeDataReader = cmd.ExecuteReader()

        ladvCups.DataRows.Clear()

        ' Template 0 is the group-header layout and template 1 is the team-row prototype, so each
        ' team's private clone is inserted from index 2 onward.
        Dim counter As Integer = 2
        wkGroup = ""
        While myDataReader.Read()
            ' A header row is inserted whenever the group ID changes from the previous record; the
            ' empty start value makes the first record always get one.
            If Not wkGroup = myDataReader("fldGroupID") Then
                Dim wkRow As Resco.Controls.Row
                wkRow = New Resco.Controls.Row(0, 0, 1)
                wkRow(0) = clsLang.getMessage("lbl_Group") & " " & myDataReader("fldGroupID")
                wkGroup = myDataReader("fldGroupID")
                ladvCups.DataRows.Add(wkRow)
            End If
            'create rowtemplate
            Dim wkTmpl As Resco.Controls.RowTemplate
            ' Each team row gets its own template clone because highlighting is done on cell
            ' templates; a shared template would highlight the same cell on every team row.
            wkTmpl = ladvCups.Templates(1).Clone
            ladvCups.Templates.Insert(counter, wkTmpl)

            Dim wkRows As Resco.Controls.Row
            ' Cell layout: 0 team name, 1 and 2 calculated-rank label and value, 3 lot-rank label,
            ' 4 to 7 the four places, 8 team ID, 9 group ID.
            wkRows = New Resco.Controls.Row(counter, counter, 10)

            wkRows(0) = GetTeamName(myDataReader("fldTeamID"), False)
            wkRows(1) = clsLang.getMessage("lbl_CalcRank")
            wkRows(2) = myDataReader("fldCalcRank")

            wkRows(3) = clsLang.getMessage("lbl_LotRank")

            wkRows(8) = myDataReader("fldTeamID")
            wkRows(9) = myDataReader("fldGroupID")

            With ladvCups.Templates(counter)
                ' The stored place maps to cell place+3, so place 1 highlights cell 4 and place 4
                ' highlights cell 7; the Raised border is what SaveData later looks for.
                .CellTemplates(myDataReader("fldGroupRank") + 3).BackColor = Color.Green
                .CellTemplates(myDataReader("fldGroupRank") + 3).ForeColor = Color.Snow
                .CellTemplates(myDataReader("fldGroupRank") + 3).Border = Resco.Controls.BorderType.Raised
            End With

            ladvCups.DataRows.Add(wkRows)

            counter = counter + 1

        End While
        myDataReader.Close()
        myDataReader.Dispose()

    End Sub

    Private Function SaveData() As Boolean
        Cursor.Current = Cursors.WaitCursor

        Dim oRow As Resco.Controls.Row
        Dim oCell As Resco.Controls.Cell
        Dim Sql As String
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand

        For Each oRow In ladvCups.DataRows
            ' Every cell of the row's template is checked, and any cell with a Raised border is
            ' taken as the chosen place for that row's team (cell 8).
            For Each oCell In ladvCups.Templates(oRow.CurrentTemplateIndex).CellTemplates
                If oCell.Border = Resco.Controls.BorderType.Raised Then
                    Sql = "UPDATE tblToss SET fldGroupRank = @Rank"
                    Sql = Sql & " WHERE fldYearID = @YearID"
                    Sql = Sql & " AND fldTeamID = @TeamID"
                    cmd = New System.Data.SqlServerCe.SqlCeCommand(Sql, clsDBase.conDatabase)
                    ' The new rank is the value this cell holds for the row, and it is written to
                    ' tblToss and tblGroups with the same key.
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@Rank", oCell(oRow, ladvCups.Templates(oRow.CurrentTemplateIndex).CellTemplates.IndexOf(oCell))))
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@YearID", wkCurrCup))
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@TeamID", oRow(8)))
                    cmd.ExecuteNonQuery()

                    Sql = "UPDATE tblGroups SET fldGroupRank = @Rank"
                    Sql = Sql & " WHERE fldYearID = @YearID"
                    Sql = Sql & " AND fldTeamID = @TeamID"
                    cmd = New System.Data.SqlServerCe.SqlCeCommand(Sql, clsDBase.conDatabase)
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@Rank", oCell(oRow, ladvCups.Templates(oRow.CurrentTemplateIndex).CellTemplates.IndexOf(oCell))))
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@YearID", wkCurrCup))
                    cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter("@TeamID", oRow(8)))
                    cmd.ExecuteNonQuery()

                End If
            Next
        Next

        ' Ranks are recalculated once per edited group after all place updates are written, so the
        ' calculation sees the new lot places.
        For Each Grp As Object In EditedGroups
            Dim cls As New cls_Matches
            cls.CalcRank(Grp & "Group")
        Next

        Cursor.Current = Cursors.Default

        Return True
    End Function

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ladvCups_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvCups.CellClick

        ' Group header rows use template 0 and cannot be chosen.
        If e.DataRow.TemplateIndex = 0 Then Exit Sub

        Dim oRow As Resco.Controls.Row
        Dim i As Integer = 0
        ' i counts the team rows in the clicked row's group that share its calculated rank.
        For Each oRow In ladvCups.DataRows
            ' Header rows hold no group or rank values, so they are left out of the count.
            If oRow.TemplateIndex = 0 Then Continue For
            If oRow(9) = e.DataRow(9) And oRow(2) = e.DataRow(2) Then
                i = i + 1
            End If
        Next

        Dim x As Integer
        Dim wkGroup As Boolean
        Select Case e.CellIndex
            Case 4 To 7
                ' Only the places shared by the tie can be chosen: the cells from calculated
                ' rank+3 to rank+3+i-1. Example: rank 2 shared by i=2 teams allows cells 5 and 6
                ' (places 2 and 3).
                If Not e.CellIndex < e.DataRow(2) + 3 And Not e.CellIndex >= e.DataRow(2) + 3 + i Then
                    ' Exactly one of the four place cells ends up Raised, so SaveData finds a
                    ' single place for this row.
                    For x = 4 To 7
                        If Not x = e.CellIndex Then
                            e.DataRow.Template.CellTemplates(x).BackColor = Color.White
                            e.DataRow.Template.CellTemplates(x).ForeColor = Color.Black
                            e.DataRow.Template.CellTemplates(x).Border = Resco.Controls.BorderType.Sunken
                        Else
                            e.DataRow.Template.CellTemplates(e.CellIndex).BackColor = Color.Green
                            e.DataRow.Template.CellTemplates(e.CellIndex).ForeColor = Color.Snow
                            e.DataRow.Template.CellTemplates(e.CellIndex).Border = Resco.Controls.BorderType.Raised
                        End If
                    Next

                    wkGroup = False
                    ' A comparison that throws is treated as no match, so the group may still be
                    ' added.
                    For x = 0 To EditedGroups.Count - 1
                        Try
                            If e.DataRow(9) = EditedGroups(x) Then
                                wkGroup = True
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                    If wkGroup = False Then
                        EditedGroups.Add(e.DataRow(9))
                    End If

                End If
        End Select
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' SaveData returns True once it finishes, so a completed save closes the form with OK.
        If SaveData() = True Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
