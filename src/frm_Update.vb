Imports mySoccer2006.cls_Update
Imports System.IO
''' <summary>
''' Dialog that refreshes cup data in the local SQL CE database from a results file, either
''' downloaded from a fixed URL or picked from a local folder. Choosing the action decides which
''' location and file pickers are shown, and the menu button runs the update inside one transaction.
''' </summary>
Public Class frm_Update
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Declarations"
    Private Backup As Boolean = False
#End Region

#Region "Form"
    ''' <summary>
    ''' Localises the captions and fills the action combo. The order of the two entries matters,
    ''' because every other handler treats SelectedIndex 0 as the Internet update and 1 as the local
    ''' update.
    ''' </summary>
    Private Sub frm_Update_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdExit.Image = frmMain.limg16.Images(1)
        cmdExit.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdMenu.Image = frmMain.limg16.Images(2)
        cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdMenu.Text = clsLang.getMessage("cmd_Menu")
        cmdMenu.Text = clsLang.getMessage("cmd_Start")
        cmdExit.Text = clsLang.getMessage("cmd_Back")

        detView.Items("cbxAction").Label = clsLang.getMessage("lbl_UpdAction")
        detView.Items("cbxLocation").Label = clsLang.getMessage("lbl_UpdLocation")
        detView.Items("cbxFiles").Label = clsLang.getMessage("lbl_UpdChooseFile")
        lblHeader.Text = clsLang.getMessage("lbl_HeadUpdate")

        Dim lstr_text As String = clsLang.getMessage("lbl_InternetUpdate")
        CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).Add(lstr_text)
        lstr_text = clsLang.getMessage("lbl_LocalUpdate")
        CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).Add(lstr_text)
        ' Index 0 makes the Internet update the default choice.
        CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).SelectedIndex = 0

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Subroutines, Functions"
    ''' <summary>
    ''' Rebuilds the location combo in a fixed order that fileSearch and Save depend on. Index 0 is
    ''' "\My Documents". Index 1 is a localised label for the program folder, not a real path, so
    ''' callers replace it with sAppPath. Indexes 2 onward are the storage card paths from
    ''' FindStorageCards.
    ''' </summary>
    Private Sub GetPaths()
        CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).Clear()

        Dim lstr_text As String
        lstr_text = "\My Documents"
        CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).Add(lstr_text)

        ' Only the label text is shown here; wherever index 1 is selected, the folder it names is
        ' resolved from sAppPath.
        lstr_text = "\" & clsLang.getMessage("lbl_ProgramDirectory")
        CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).Add(lstr_text)

        'Erkennen, ob SD-Karte vorhanden
        lstr_text = ""
        Dim lstr_SDCardPath() As String = FindStorageCards()
        Dim i As Integer
        ' With no cards found the array is empty and the loop body never runs, leaving just the
        ' two fixed entries.
        For i = 0 To lstr_SDCardPath.Length - 1
            lstr_text = lstr_SDCardPath.GetValue(i)
            CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).Add(lstr_text)
        Next
    End Sub

    ''' <summary>
    ''' Scans the entries at the file system root and returns the full paths of those carrying both
    ''' the Directory and Temporary attributes, in the order the root listing yields them.
    ''' </summary>
    Public Function FindStorageCards() As String()
        Dim dirRoot As New DirectoryInfo("\")
        Dim alCards As New ArrayList

        'Holen der - Datenträger auf Root - Ebene
        Dim SearchAttribute As System.IO.FileAttributes = System.IO.FileAttributes.Temporary Or System.IO.FileAttributes.Directory
        For Each dir As System.IO.FileSystemInfo In dirRoot.GetFileSystemInfos
            ' Both flags must be set. Masking with the combined value and comparing to it rejects
            ' a folder that lacks Temporary and a temporary file that lacks Directory.
            If (dir.Attributes And SearchAttribute) = SearchAttribute Then
                alCards.Add(dir.FullName)
            End If
        Next

        'Umwandeln der ArrayList in string-array
        Dim iUbound As Integer = alCards.Count - 1
        Dim iLoop As Integer
        ' When nothing matched, iUbound is -1, and Dim with an upper bound of -1 creates a
        ' zero-length array, so callers get an empty array rather than Nothing.
        Dim str_Paths(iUbound) As String
        For iLoop = 0 To iUbound
            str_Paths(iLoop) = alCards(iLoop)
        Next

        Return str_Paths
    End Function

    Private Sub detView_ItemChanged(ByVal sender As Object, ByVal e As Resco.Controls.ItemEventArgs) Handles detView.ItemChanged
        ' Keeps the pickers in step with the chosen action. The Internet update hides the location
        ' and file combos. The local update shows them and lists the .Cres files of the current
        ' location. Changing the location re-lists the files only while the local update is
        ' chosen.
        If e.Name = "cbxAction" Then
            If CType(e.item, Resco.Controls.ItemComboBox).SelectedIndex = 0 Then ' Action = Internet update
                ' The location list is rebuilt for both actions, so it is populated before the
                ' selection below is reset.
                GetPaths()
                detView.Items("cbxFiles").Visible = False
                detView.Items("cbxLocation").Visible = False
            ElseIf CType(e.item, Resco.Controls.ItemComboBox).SelectedIndex = 1 Then ' Action = Local update
                GetPaths()
                fileSearch()
                detView.Items("cbxLocation").Visible = True
                detView.Items("cbxFiles").Visible = True
            End If
            ' Each change of action puts the location back on its first entry, "\My Documents".
            CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).SelectedIndex = 0
        ElseIf e.Name = "cbxLocation" Then
            If CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).SelectedIndex = 1 Then ' Action = Local update
                fileSearch()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the chosen action and returns True only when UpdateCup succeeded. An exception, an
    ''' empty file choice, a failed download or a failed update all end in False, since a Function
    ''' that reaches End Function without Return yields the default False.
    ''' </summary>
    Private Function Save() As Boolean
        If CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).SelectedIndex = 0 Then ' Action = Internet update
            Try
                Application.DoEvents()
                lblInfo.Visible = True
                ProgressBarEx1.Value = 0
                ProgressBarEx1.Visible = True

                lblInfo.Text = clsLang.getMessage("lbl_InfDownloadFile")
                Dim lcls_Update As New cls_Update
                ' The download always lands in the program folder under a fixed name, and
                ' UpdateCup deletes that file again after a successful commit.
                Dim lstr_URL As String = "http://www.results-server.example/files/WC2006_results.Cres"
                If lcls_Update.GetFile(lstr_URL, sAppPath & "\WC2006_results.Cres") Then
                    If UpdateCup(sAppPath & "\WC2006_results.Cres") = True Then
                        Return True
                    End If
                End If
            Catch ex As Exception
                Return False
            End Try
        ElseIf CType(detView.Items("cbxAction"), Resco.Controls.ItemComboBox).SelectedIndex = 1 Then ' Action = Local update
            Try
                ' An empty file combo means no .Cres file was listed at the location, so the user
                ' gets an error naming the file field and nothing is touched.
                If detView.Items("cbxFiles").Text = "" Then
                    With clsLang
                        MessageBox.Show(.getMessage("msgErr_Saving") & detView.Items("cbxFiles").Label, .getMessage("msgCapt_Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End With
                    Return False
                End If

                Dim lstr_File As String
                ' Index 1 is the localised program folder label, so the real path comes from
                ' sAppPath. Other entries already hold a path: for example, "\My Documents" plus
                ' "\" plus "results.Cres" gives "\My Documents\results.Cres".
                If CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).SelectedIndex = 1 Then
                    lstr_File = sAppPath & "\"
                Else
                    lstr_File = detView.Items("cbxLocation").Text & "\"
                End If
                lstr_File = lstr_File & detView.Items("cbxFiles").Text

                If UpdateCup(lstr_File) = True Then
                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Lists the names of the *.Cres files in the selected location into the file combo, enabling
    ''' it and selecting the first name when any exist. Any exception, such as a missing folder, is
    ''' swallowed and leaves the combo cleared.
    ''' </summary>
    Private Sub fileSearch()
        Try
            CType(detView.Items("cbxFiles"), Resco.Controls.ItemComboBox).Clear()

            Dim ldir_Data As IO.DirectoryInfo
            ' Uses the same index mapping as Save: index 1 resolves to sAppPath, and any other
            ' entry is taken from the combo's value.
            If CType(detView.Items("cbxLocation"), Resco.Controls.ItemComboBox).SelectedIndex = 1 Then
                ldir_Data = New IO.DirectoryInfo(sAppPath)
            Else
                ldir_Data = New IO.DirectoryInfo(detView.Items("cbxLocation").Value)
            End If
            Dim larrfi_Data As IO.FileInfo() = ldir_Data.GetFiles("*.Cres")
            Dim mUpperData As Integer = larrfi_Data.GetUpperBound(0)
            ' The loop reuses mUpperData as its counter, but the end value is evaluated once
            ' before the first pass. Three files (upper bound 2) give passes 0, 1 and 2, and no
            ' files (upper bound -1) give none.
            For mUpperData = 0 To mUpperData
                CType(detView.Items("cbxFiles"), Resco.Controls.ItemComboBox).Add(larrfi_Data(mUpperData).Name)
            Next

            ' An upper bound of -1 means the list is empty, so the combo is disabled instead of
            ' selecting a first entry that does not exist.
            If CType(detView.Items("cbxFiles"), Resco.Controls.ItemComboBox).Items.GetUpperBound(0) = -1 Then
                detView.Items("cbxFiles").Enabled = False
            Else
                detView.Items("cbxFiles").Enabled = True
                CType(detView.Items("cbxFiles"), Resco.Controls.ItemComboBox).SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prepares a reusable command for SQL CE positional "?" markers. The text is replaced, old
    ''' parameters are dropped and one unnamed parameter is added per value, so the values must be
    ''' given in exactly the order their markers appear in the text.
    ''' </summary>
    Private Sub BindCommand(ByVal cmd As SqlServerCe.SqlCeCommand, ByVal text As String, ByVal ParamArray values() As Object)
        cmd.CommandText = text
        cmd.Parameters.Clear()
        For Each value As Object In values
            Dim param As New SqlServerCe.SqlCeParameter
            param.Value = value
            cmd.Parameters.Add(param)
        Next
    End Sub

    ''' <summary>
    ''' Applies a results file to the database. It reads the file as an XML DataSet, then, in one
    ''' transaction on clsDBase.conDatabase, updates groups, games and the current player's tip
    ''' points, optionally refreshes shortcut captions and cup info, rebuilds tblToss, commits and
    ''' deletes the file. Returns True on success; an exception inside the Try rolls everything back
    ''' and returns False.
    ''' </summary>
    Private Function UpdateCup(ByVal File As String)
        Dim iUpperLimit As Integer = 0

        Application.DoEvents()
        lblInfo.Text = clsLang.getMessage("lblInf_UpdateStarted")
        lblInfo.Visible = True
        ProgressBarEx1.Value = 0
        ProgressBarEx1.Visible = True
        Application.DoEvents()

        Dim myData As New DataSet
        ' An unreadable file, or a missing tblGroups or tblGames table below, throws before the
        ' transaction begins and reaches the Catch in Save.
        myData.ReadXml(File)

        iUpperLimit = iUpperLimit + myData.Tables("tblGroups").Rows.Count
        iUpperLimit = iUpperLimit + myData.Tables("tblGames").Rows.Count

        ' The bar counts one step per group row and per game row. For example, 8 groups and 64
        ' games give a maximum of 72; the later shortcut phase hides the bar rather than advancing
        ' it.
        ProgressBarEx1.Maximum = iUpperLimit
        ' Every statement below is attached to this transaction, so the whole update either
        ' commits at the end or is undone in the outer Catch.
        Dim myTrans As SqlServerCe.SqlCeTransaction = clsDBase.conDatabase.BeginTransaction
        Try
            Dim myCommand As New System.Data.SqlServerCe.SqlCeCommand
            Dim myCmdText As String
            myCommand.Connection = clsDBase.conDatabase
            myCommand.Transaction = myTrans

            '/* tblGroups */
            For Each tblGroupsRow As DataRow In myData.Tables("tblGroups").Rows
                myCmdText = "UPDATE tblGroups SET "
                myCmdText = myCmdText & "fldGameCount = ?"
                myCmdText = myCmdText & ", fldGroupRank = ?"
                myCmdText = myCmdText & ", fldPoints = ?"
                myCmdText = myCmdText & ", fldWon = ?"
                myCmdText = myCmdText & ", fldDrawn = ?"
                myCmdText = myCmdText & ", fldLost = ?"
                myCmdText = myCmdText & ", fldGoalsShot = ?"
                myCmdText = myCmdText & ", fldGoalsGot = ?"

                myCmdText = myCmdText & " WHERE fldYearID = ?"
                myCmdText = myCmdText & " AND fldGroupNumber = ?"

                ' Values are passed in marker order: the eight statistics first, then year and
                ' group number for the WHERE clause.
                BindCommand(myCommand, myCmdText, tblGroupsRow("fldGameCount"), tblGroupsRow("fldGroupRank"), _
                    tblGroupsRow("fldPoints"), tblGroupsRow("fldWon"), tblGroupsRow("fldDrawn"), tblGroupsRow("fldLost"), _
                    tblGroupsRow("fldGoalsShot"), tblGroupsRow("fldGoalsGot"), tblGroupsRow("fldYearID"), tblGroupsRow("fldGroupNumber"))
                myCommand.ExecuteNonQuery()
                Application.DoEvents()
                ProgressBarEx1.Value = ProgressBarEx1.Value + 1
            Next

            ' The two scoring weights are read for the current cup and tip player. If no settings
            ' row exists, ExecuteScalar returns Nothing and CType turns it into 0.
            Dim iPtsMatch As Integer
            myCmdText = "SELECT fldPtsMatch FROM tblTippSettings WHERE fldYearID = ?"
            myCmdText = myCmdText & " AND fldName = ?"
            BindCommand(myCommand, myCmdText, wkCurrCup, wkTippPlayer)
            iPtsMatch = CType(myCommand.ExecuteScalar, Integer)

            Dim iPtsDiff As Integer
            myCmdText = "SELECT fldPtsDiff FROM tblTippSettings WHERE fldYearID = ?"
            myCmdText = myCmdText & " AND fldName = ?"
            BindCommand(myCommand, myCmdText, wkCurrCup, wkTippPlayer)
            iPtsDiff = CType(myCommand.ExecuteScalar, Integer)

            '/* tblGames */
            For Each tblGamesRow As DataRow In myData.Tables("tblGames").Rows
                myCmdText = "UPDATE tblGames SET "
                myCmdText = myCmdText & "fldTeam1ID = ?"
                myCmdText = myCmdText & ", fldTeam2ID = ?"
                myCmdText = myCmdText & ", fldTeam1Goals = ?"
                myCmdText = myCmdText & ", fldTeam2Goals = ?"
                myCmdText = myCmdText & ", fldTeam1GoalScorer = ?"
                myCmdText = myCmdText & ", fldTeam2GoalScorer = ?"
                myCmdText = myCmdText & ", fldAddInfo = ?"
                myCmdText = myCmdText & " WHERE fldGameID = ?"
                myCmdText = myCmdText & " AND fldYearID = ?"
                ' The goal scorer and extra info fields go through ToString, so a DBNull from the
                ' file becomes an empty string.
                BindCommand(myCommand, myCmdText, tblGamesRow("fldTeam1ID"), tblGamesRow("fldTeam2ID"), _
                    tblGamesRow("fldTeam1Goals"), tblGamesRow("fldTeam2Goals"), _
                    tblGamesRow("fldTeam1GoalScorer").ToString, tblGamesRow("fldTeam2GoalScorer").ToString, _
                    tblGamesRow("fldAddInfo").ToString, tblGamesRow("fldGameID"), tblGamesRow("fldYearID"))
                myCommand.ExecuteNonQuery()

                myCmdText = "SELECT * FROM tblTipp WHERE fldYearID = ?"
                myCmdText = myCmdText & " AND fldName = ?"
                myCmdText = myCmdText & " AND fldGameID = ?"
                BindCommand(myCommand, myCmdText, wkCurrCup, wkTippPlayer, tblGamesRow("fldGameID"))

                ' Each tip of this player for the game gets its points recomputed and written
                ' back, even when the result is 0. A corrected score in a later file therefore
                ' overwrites points awarded earlier.
                Dim tblTipp As System.Data.SqlServerCe.SqlCeDataReader = myCommand.ExecuteReader
                While tblTipp.Read
                    Const Points As Integer = 0
                    Const Team1Tipp As Integer = 1
                    Const Team2Tipp As Integer = 2

                    Dim iTippScore(Team2Tipp) As Integer
                    iTippScore(Points) = 0
                    iTippScore(Team1Tipp) = tblTipp("fldTeam1Tipp")
                    iTippScore(Team2Tipp) = tblTipp("fldTeam2Tipp")

                    Const Team1Score As Integer = 0
                    Const Team2Score As Integer = 1
                    Dim iGameScore(Team2Score) As Integer
                    iGameScore(Team1Score) = tblGamesRow("fldTeam1Goals")
                    iGameScore(Team2Score) = tblGamesRow("fldTeam2Goals")

                    ' A value of -1 on either side of the tip or of the game means not yet set and
                    ' leaves the points at 0. Example for a 2:1 game: a 2:1 tip scores iPtsMatch,
                    ' a 3:0 tip shares the team 1 win and scores iPtsDiff, and a 1:1 tip scores 0.
                    ' For a 1:1 game, a 0:0 tip scores iPtsDiff because both are draws.
                    If Not (iTippScore(Team1Tipp) = -1 Or iTippScore(Team2Tipp) = -1) Then
                        If Not (iGameScore(Team1Score) = -1 Or iGameScore(Team2Score) = -1) Then
                            ' Spielergebnis und Tipp sind gewertet
                            If iGameScore(Team1Score) = iTippScore(Team1Tipp) And iGameScore(Team2Score) = iTippScore(Team2Tipp) Then
                                ' Spielergebnis und Tipp sind exakt identisch
                                iTippScore(Points) = iPtsMatch
                            ElseIf iGameScore(Team1Score) > iGameScore(Team2Score) And iTippScore(Team1Tipp) > iTippScore(Team2Tipp) Then
                                ' Spielergebnis und Tipp sind Sieg Team1 (Teamdifferenz)
                                iTippScore(Points) = iPtsDiff
                            ElseIf iGameScore(Team1Score) < iGameScore(Team2Score) And iTippScore(Team1Tipp) < iTippScore(Team2Tipp) Then
                                ' Spielergebnis und Tipp sind Sieg Team2 (Teamdifferenz)
                                iTippScore(Points) = iPtsDiff
                            ElseIf iGameScore(Team1Score) = iGameScore(Team2Score) And iTippScore(Team1Tipp) = iTippScore(Team2Tipp) Then
                                ' Spielergebnis und Tipp sind unentschieden
                                iTippScore(Points) = iPtsDiff
                            End If
                        End If
                    End If

                    myCmdText = "UPDATE tblTipp SET fldPoints = ?"
                    myCmdText = myCmdText & " WHERE fldName = ?"
                    myCmdText = myCmdText & " AND fldYearID = ?"
                    myCmdText = myCmdText & " AND fldGameID = ?"

                    ' A fresh command is needed because the previous one is still serving the open
                    ' tip reader. From here on myCommand refers to this new command, which the
                    ' later statements keep using within the same transaction.
                    myCommand = New System.Data.SqlServerCe.SqlCeCommand(myCmdText, clsDBase.conDatabase)
                    myCommand.Transaction = myTrans
                    ' Marker order is points, player name, year and game ID, matching the SET and
                    ' then the WHERE clause.
                    BindCommand(myCommand, myCmdText, iTippScore(Points), wkTippPlayer, wkCurrCup, tblGamesRow("fldGameID"))
                    myCommand.ExecuteNonQuery()
                End While
                tblTipp.Close()
                tblTipp.Dispose()
                Application.DoEvents()
                ProgressBarEx1.Value = ProgressBarEx1.Value + 1
            Next

            '/* tblUpdateTasks */
            If myData.Tables("tblUpdateTasks").Rows(0)("fldUpdateRegisters") = 1 Then
                ' Runs only when the first row of tblUpdateTasks has fldUpdateRegisters set to 1.
                ' Every shortcut row with a non-zero tag gets its caption rewritten from
                ' GetRegisterCaption.
                lblInfo.Text = clsLang.getMessage("lblInf_UpdateRegister")
                ProgressBarEx1.Value = 0
                ProgressBarEx1.Visible = False
                Application.DoEvents()
                myCmdText = "SELECT * FROM tblShortCuts"
                BindCommand(myCommand, myCmdText)
                Dim ltbl_ShortCuts As SqlServerCe.SqlCeDataReader = myCommand.ExecuteReader
                Do While ltbl_ShortCuts.Read
                    ' Each row's update sits in its own Try, so a failing row is skipped while the
                    ' remaining rows and the transaction carry on.
                    Try
                        If CInt(ltbl_ShortCuts("fldShortCutTag")) <> 0 Then
                            myCmdText = "UPDATE tblShortCuts SET fldShortCutName = ?"
                            myCmdText = myCmdText & " WHERE fldCupID = ?"
                            myCmdText = myCmdText & " AND fldLangID = ?"
                            myCmdText = myCmdText & " AND fldRegisterID = ?"
                            myCmdText = myCmdText & " AND fldShortCutTag = ?"
                            ' A command of its own: myCommand still feeds the open reader.
                            myCommand = New System.Data.SqlServerCe.SqlCeCommand(myCmdText, clsDBase.conDatabase)
                            myCommand.Transaction = myTrans
                            BindCommand(myCommand, myCmdText, GetRegisterCaption(ltbl_ShortCuts("fldCupID"), ltbl_ShortCuts("fldShortCutTag")), _
                                ltbl_ShortCuts("fldCupID"), ltbl_ShortCuts("fldLangID"), ltbl_ShortCuts("fldRegisterID"), ltbl_ShortCuts("fldShortCutTag"))
                            myCommand.ExecuteNonQuery()
                        End If
                    Catch ex As Exception

                    End Try
                Loop
                ltbl_ShortCuts.Close()
                ltbl_ShortCuts.Dispose()
            End If

            ' Winner, second and third are copied per cup and language only when fldUpdateCupInfo
            ' is 1.
            If myData.Tables("tblUpdateTasks").Rows(0)("fldUpdateCupInfo") = 1 Then
                '/* tblCupInfo */
                For Each tblCupInfoRow As DataRow In myData.Tables("tblCupInfo").Rows
                    myCmdText = "UPDATE tblCupInfo SET "
                    myCmdText = myCmdText & "fldCupWinner = ?"
                    myCmdText = myCmdText & ", fldCupSecond = ?"
                    myCmdText = myCmdText & ", fldCupThird = ?"
                    myCmdText = myCmdText & " WHERE fldCupID = ?"
                    myCmdText = myCmdText & " AND fldLangID = ?"
                    BindCommand(myCommand, myCmdText, tblCupInfoRow("fldCupWinner"), tblCupInfoRow("fldCupSecond"), _
                        tblCupInfoRow("fldCupThird"), tblCupInfoRow("fldCupID"), tblCupInfoRow("fldLangID"))
                    myCommand.ExecuteNonQuery()
                Next
            End If

            ' The draw rows for the current cup are removed even when fldInsertLots is 0, so old
            ' tblToss rows of wkCurrCup never survive an update.
            myCmdText = "DELETE FROM tblToss WHERE fldYearID = ?"
            BindCommand(myCommand, myCmdText, wkCurrCup)
            myCommand.ExecuteNonQuery()

            If myData.Tables("tblUpdateTasks").Rows(0)("fldInsertLots") = 1 Then
                For Each tblInsertLots As DataRow In myData.Tables("tblInsertLots").Rows
                    ' When the insert throws, the row's group rank is written instead to every
                    ' existing tblToss row with the same year and group number.
                    Try
                        myCmdText = "INSERT INTO tblToss (fldYearID, fldGroupID, fldGroupNumber, fldTeamID, fldCalcRank, fldGroupRank) VALUES ("
                        myCmdText = myCmdText & "?, ?, ?, ?, ?, ?)"
                        BindCommand(myCommand, myCmdText, tblInsertLots("fldYearID"), tblInsertLots("fldGroupID"), _
                            tblInsertLots("fldGroupNumber"), tblInsertLots("fldTeamID"), tblInsertLots("fldCalcRank"), tblInsertLots("fldGroupRank"))
                        myCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        myCmdText = "UPDATE tblToss SET fldGroupRank = ?"
                        myCmdText = myCmdText & " WHERE fldYearID = ?"
                        myCmdText = myCmdText & " AND fldGroupNumber = ?"
                        BindCommand(myCommand, myCmdText, tblInsertLots("fldGroupRank"), tblInsertLots("fldYearID"), tblInsertLots("fldGroupNumber"))
                        myCommand.ExecuteNonQuery()
                    End Try
                Next
            End If

            ' Commit comes before the file is deleted, so the results file is removed only once
            ' its data is stored.
            myTrans.Commit()
            myTrans.Dispose()

            myData.Clear()
            IO.File.Delete(File)

            Return True
        Catch ex As Exception
            ' Undoes every statement of this run, including the group and game updates already
            ' executed.
            myTrans.Rollback()
            myTrans.Dispose()
            Return False
        End Try
    End Function
#End Region

#Region "Menu"
    ''' <summary>
    ''' Runs the chosen update and reports the outcome in lblInfo. The progress bar is reset and
    ''' hidden either way.
    ''' </summary>
    Private Sub cmdMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMenu.Click
        If Save() = True Then
            lblInfo.Text = clsLang.getMessage("lblInf_UpdateSuccess")
            ProgressBarEx1.Value = 0
            ProgressBarEx1.Visible = False
        Else
            lblInfo.Text = clsLang.getMessage("lblInf_UpdateError")
            ProgressBarEx1.Value = 0
            ProgressBarEx1.Visible = False
        End If
    End Sub
#End Region

#Region "Nav"
    ''' <summary>
    ''' Setting DialogResult closes the form when it was shown with ShowDialog, returning OK to the
    ''' caller.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
