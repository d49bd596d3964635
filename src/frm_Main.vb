Imports System.IO
Imports Resco.Controls
Imports pocketWorks.dev
Imports System.Data.Common
Imports System.Data.SqlServerCe
''' <summary>
''' The pop-up's open state is spread over three places that are set together: cmdMenu.Tag (1 open,
''' -1 closed), wkMenuIndex and cmdMenu's border style (FixedSingle open, Fixed3D closed).
''' </summary>
Public Class frm_Main

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Replaced with a new clsFullScreen for each child form before its ShowDialog, so the field
    ''' only holds the instance made last.
    ''' </summary>
    Private clsfull As clsFullScreen
    Dim dset As DataSet
    Dim i As Integer = 24
    Private Back As Boolean = False
    ''' <summary>
    ''' Chooses which list setMenuList builds and how advL_MenuSys_CellClick reads a click; it is
    ''' None whenever the pop-up is closed.
    ''' </summary>
    Private wkMenuIndex As MenuType
    ''' <summary>
    ''' mnuMain is the only value with a case in setMenuList and in CellClick, so None makes both of
    ''' them do nothing.
    ''' </summary>
    Private Enum MenuType
        None
        mnuMain
    End Enum

    'Wert für ein SQL-Literal in Hochkommas aufbereiten
    Private Shared Function SqlText(ByVal value As Object) As String
        ' Doubling each quote keeps the value inside a quoted SQL literal: it's becomes it''s,
        ' which the database reads back as it's. Convert.ToString turns Nothing into an empty
        ' string, so a missing value gives '' in the statement instead of an exception.
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: the *.Rcfg processing, LoadCup, full screen, button captions,
    ''' the license check and then the optional game update. The license check can leave the method
    ''' early, and UpdateGameData is skipped when it does.
    ''' </summary>
    Private Sub frm_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        menBar.Groups.Clear()

        ' Each entry is joined to sAppPath with a backslash further down, so the list must hold
        ' bare file names.
        Dim RcfgReg As ArrayList = fileSearch("*.Rcfg")
        Dim cfidx As Integer
        Dim cmd As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Dim sSQL As String

        If RcfgReg.Count > 0 Then
            ' The setup panel stays up while the files are processed and is hidden below whether
            ' or not any file matched.
            pnlSetupOut.Visible = True
            For cfidx = 0 To RcfgReg.Count - 1
                ' A True result from FillData is what starts the follow-up. The file is copied to
                ' the same name plus .bak, which overwrites an older backup, then deleted, and the
                ' shortcut captions are rebuilt.
                If clsDBase.FillData(sAppPath & "\" & RcfgReg.Item(cfidx).ToString) Then
                    'beim einlesen ist ein Fehler aufgetreten
                    'eventuelle Repair-Operationen müssen durchgeführt werden 
                    File.Copy(sAppPath & "\" & RcfgReg.Item(cfidx).ToString, sAppPath & "\" & RcfgReg.Item(cfidx).ToString & ".bak", True)
                    ' The copy comes first, so the file is only deleted once the backup exists.
                    File.Delete(sAppPath & "\" & RcfgReg.Item(cfidx).ToString)

                    ' A failure anywhere in the caption refresh is swallowed, and wkFirstRun is
                    ' still set for this file.
                    Try
                        'fldShortCutTag != 0 z.Übersetzung heraussuchea   
                        cmd = New SqlCeCommand
                        cmd.Connection = clsDBase.conDatabase

                        ' No filter on cup or language: every shortcut row in the table is
                        ' visited.
                        sSQL = "SELECT * FROM tblShortCuts"
                        cmd.CommandText = sSQL

                        rdr = cmd.ExecuteReader
                        Dim newText As String

                        ' The inner Try covers one row at a time, so a row whose caption lookup or
                        ' update fails does not stop the rows after it.
                        While rdr.Read()
                            Try
                                ' Rows with tag 0 keep their stored name; only tagged rows get a
                                ' caption from GetRegisterCaption.
                                If CType(rdr.Item("fldShortCutTag"), Integer) <> 0 Then
                                    sSQL = "UPDATE tblShortCuts SET fldShortCutName = '"
                                    newText = GetRegisterCaption(rdr.Item("fldCupID"), rdr.Item("fldShortCutTag"))
                                    newText = newText.Replace("'", "''")
                                    ' The WHERE clause matches on cup, language, register and tag
                                    ' together, so each update only renames rows that share all
                                    ' four values with the current row.
                                    sSQL = sSQL & newText & "' WHERE fldCupID = '" & SqlText(rdr.Item("fldCupID"))
                                    sSQL = sSQL & "' AND fldLangID = '" & SqlText(rdr.Item("fldLangID")) & "'" & " AND fldRegisterID = '"
                                    sSQL = sSQL & SqlText(rdr.Item("fldRegisterID"))
                                    sSQL = sSQL & "' AND fldShortCutTag = '" & SqlText(rdr.Item("fldShortCutTag")) & "'"
                                    ' A command of its own: cmd still feeds the open reader.
                                    cmd = New SqlCeCommand(sSQL, clsDBase.conDatabase)
                                    cmd.ExecuteNonQuery()
                                End If
                            Catch exp As Exception
                            End Try
                        End While

                        ' The reader is closed only after the loop, because the updates above run
                        ' on separate commands while it is still reading.
                        rdr.Close()
                        rdr.Dispose()

                    Catch ex As Exception

                    End Try

                    ' Set for every file whose FillData returned True, even when the caption
                    ' refresh failed.
                    wkFirstRun = True

                End If
            Next
        End If
        pnlSetupOut.Visible = False

        ' Builds the menu for wkCurrCup and LanguageID; both must already have values here.
        Call LoadCup()

        ' Kept in clsfull; the child forms later replace this instance.
        clsfull = New clsFullScreen(Me)

        'CmdExit
        cmdExit.Image = limg16.Images(0)
        ' The images come from limg16 by index and the captions from clsLang, so both buttons
        ' follow the current language.
        cmdExit.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleRight
        cmdExit.Text = clsLang.getMessage("cmd_Exit")

        'CmdMenü
        cmdMenu.Image = limg16.Images(2)
        cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleLeft
        cmdMenu.Text = clsLang.getMessage("cmd_Menu")

        ' License is assigned here, before its REGISTERED flag is read later in this method, in
        ' setMenuList and in the CellClick handler.
        License = New License("pocketWorks", "mySoccer", barrRPN)

        If Not License.REGISTERED Then
            ' Counts the current cup's games whose fldTeam1Goals is not -1. Resets write -1, so
            ' this counts the games with an entered result.
            Dim nOVcntSQL As String = "SELECT COUNT(*) FROM tblGames WHERE "
            nOVcntSQL += "fldYearID = '" & SqlText(wkCurrCup) & "' AND NOT fldTeam1Goals = -1"
            Dim nOvCnt As New System.Data.SqlServerCe.SqlCeCommand(nOVcntSQL, clsDBase.conDatabase)
            ' COUNT(*) always returns one value, even for no rows. The statement runs a second
            ' time for the comparison: 11 entered games is above 10 and shows the message, while
            ' exactly 10 passes.
            If Not nOvCnt.ExecuteScalar Is Nothing Then
                If nOvCnt.ExecuteScalar > 10 Then
                    'mehr als das Limit von 10 Spielen getippt
                    MessageBox.Show(clsLang.getMessage("msgInf_MoreThanMaxAllowedInDB"), _
                    clsLang.getMessage("msgCapt_Shareware"), MessageBoxButtons.OK, _
                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                    ' Only a Cancel result ends the program. With any other result the form stays
                    ' open, but Exit Sub still skips UpdateGameData.
                    Dim frm As New frm_Info()
                    'Ende des Programms
                    If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        ' Posted: under Mono an exit inside Load leaves Application.Run a disposed form.
                        BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
                    End If
                    frm.Dispose()
                    Exit Sub
                End If
            End If
            'end check
        End If


        ' Only reached when the license check did not leave early; the flag is set outside this
        ' form.
        If swUpdateGameData Then
            UpdateGameData()
        End If

    End Sub

    ''' <summary>
    ''' Resets the current cup and reloads the menu. It then replaces the cup's games with those in
    ''' the .Ccfg file and writes that file's team assignments into tblGroups and into the games
    ''' that refer to a group.
    ''' </summary>
    Private Sub UpdateGameData()
        Cursor.Current = Cursors.WaitCursor
        'alle Spiele raus und neue Spiele nach Versionsupdate rein
        pnlSetupOut.Visible = True
        lblSetupInf.Text = clsLang.getMessage("lbl_MenResetCup")
        pnlSetupOut.BringToFront()
        ' Lets the panel and its label paint before the reset blocks the UI thread.
        Application.DoEvents()
        'schauen ob das einles CupUpdate gelingt, falls ja neu laden der Cup

        If ResetCup(wkCurrCup) = True Then
            ' ResetCup returns True whenever it finishes, so the menu is always reloaded unless
            ' ResetCup throws.
            Call LoadCup()
        End If

        pnlSetupOut.Visible = False
        Cursor.Current = Cursors.Default

        Dim dsGames As New DataSet
        ' The file must exist beside the application and hold tblGames and tblTeamConfig. ReadXml
        ' runs outside any Try, so a missing file ends this method with an exception, before the
        ' transaction below and before any game is deleted.
        dsGames.ReadXml(sAppPath & "\" & "WC2006-Conf.Ccfg")

        'Gruppenspiele raus
        Dim strSQL As String = "DELETE FROM tblGames WHERE fldYearID = '" & _
                                SqlText(wkCurrCup) & "'"
        ' The games are deleted and imported in one transaction, so a failed import keeps them.
        Dim trans As SqlCeTransaction = clsDBase.conDatabase.BeginTransaction()
        ' Only the current cup's games are deleted, inside the transaction; games of other cups
        ' stay.
        Dim cmd As New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.Transaction = trans
        cmd.ExecuteNonQuery()

        'Neue Gruppenspiele rein
        strSQL = "SELECT * FROM tblGames"
        ' Fills ds with whatever tblGames still holds inside the transaction, which means the
        ' other cups' games. Those rows come in unchanged, so da.Update leaves them alone.
        Dim da As New SqlCeDataAdapter(strSQL, clsDBase.conDatabase)
        da.SelectCommand.Transaction = trans
        Application.DoEvents()
        Dim ds As New DataSet
        da.Fill(ds, "tblGames")
        ' The builder derives the insert command from the select, which lets da.Update write the
        ' imported rows without a hand-written INSERT.
        Dim cb As New SqlCeCommandBuilder(da)
        Dim dr As DataRow
        ' Any error in the import loop is swallowed. The transaction is then neither committed nor
        ' rolled back here, and da.Dispose is skipped.
        Try
            For Each dr In dsGames.Tables("tblGames").Rows
                Application.DoEvents()
                ' Rows read by ReadXml are in the Added state, and ImportRow keeps that state, so
                ' da.Update inserts exactly these rows.
                ds.Tables(0).ImportRow(dr)
            Next
            Try
                ' Commit only follows a successful Update. On a failure the rollback also undoes
                ' the DELETE, so the cup's old games come back.
                da.Update(ds.Tables(0))
                trans.Commit()
            Catch ex As Exception
                trans.Rollback()
            End Try
            da.Dispose()

        Catch ex As Exception

        End Try
        ' Runs outside the transaction, after the commit or rollback. A failing row ends the loop
        ' and leaves the earlier rows applied.
        Try
            For Each dr In dsGames.Tables("tblTeamConfig").Rows
                strSQL = "UPDATE tblGroups SET fldTeamID = '" & _
                         SqlText(dr.Item("fldTeamID")) & "' WHERE fldYearID = '" & _
                         SqlText(dr.Item("fldCupID"))
                strSQL = strSQL & "' AND fldGroupNumber = '" & SqlText(dr.Item("fldGroupID")) & "'"
                ' cmd is reused for the two game updates below by changing only its CommandText.
                cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
                cmd.ExecuteNonQuery()

                'Teams im Com.-Spiel
                strSQL = "UPDATE tblGames SET fldTeam1ID = '" & _
                         SqlText(dr.Item("fldTeamID")) & "' WHERE fldTeam1Type = '" & _
                         SqlText(dr.Item("fldGroupID")) & "'"
                ' Exact match on fldTeam1Type: with fldGroupID 1A, only games whose slot type is
                ' exactly 1A get the team.
                strSQL = strSQL & " AND fldYearID = '" & SqlText(dr.Item("fldCupID")) & "'"
                cmd.CommandText = strSQL
                cmd.ExecuteNonQuery()

                strSQL = "UPDATE tblGames SET fldTeam2ID = '" & _
                         SqlText(dr.Item("fldTeamID")) & "' WHERE fldTeam2Type = '" & _
                         SqlText(dr.Item("fldGroupID")) & "'"
                strSQL = strSQL & " AND fldYearID = '" & SqlText(dr.Item("fldCupID")) & "'"
                cmd.CommandText = strSQL
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears menBar and rebuilds it: the title from tblCupInfo, one group per tblRegisters row and
    ''' that register's shortcuts from tblShortCuts. Rebuilding loses the selection, so callers set
    ''' menBar.SelectedIndex again afterwards.
    ''' </summary>
    Public Sub LoadCup()
        Cursor.Current = Cursors.WaitCursor
        menBar.Groups.Clear()

        'Aktuellen Cupnamen ins Menü
        Dim sSQL As String = "SELECT fldCupTitle FROM tblCupInfo WHERE fldCupID = '" & SqlText(wkCurrCup) & _
       "' AND fldLangID = '"
        sSQL += SqlText(LanguageID)
        sSQL += "'"
        Dim cmd As New SqlCeCommand(sSQL, clsDBase.conDatabase)

        ' A tblCupInfo row must exist for the cup and the language; with none, ExecuteScalar gives
        ' Nothing and ToString throws.
        menBar.Text = cmd.ExecuteScalar.ToString
        Try
            ' Replaces Worlcup with Worldcup in the title; a title without that text stays as it
            ' is.
            menBar.Text = menBar.Text.Replace("Worlcup", "Worldcup")
        Catch exp As Exception

        End Try

        'Anzeige Registergruppen etc.
        Dim g As Group

        sSQL = "SELECT * FROM tblRegisters WHERE fldCupID = '" & SqlText(wkCurrCup) & _
        "' AND fldLangID = '"
        sSQL += SqlText(LanguageID)
        sSQL += "'"
        cmd = New SqlCeCommand(sSQL, clsDBase.conDatabase)

        Dim rdr As SqlCeDataReader
        Dim rdr2 As SqlCeDataReader

        ' The outer reader stays open while each register's shortcut query runs on its own
        ' command.
        rdr = cmd.ExecuteReader
        Dim cmd2 As SqlCeCommand
        Dim shc As Resco.Controls.Shortcut
        While rdr.Read
            g = New Group
            g.Text = rdr.Item("fldRegisterName")
            ' The group Tag is compared with "Group" in menBar_SelectedShortcutIndexChanged and is
            ' passed to frm_Finals.
            g.Tag = rdr.Item("fldRegisterTag")

            'falls als Block oder Liste vorliegend
            'vergl. Übersetzung
            If rdr.Item("fldRegisterBarType") = True Then
                ' fldRegisterBarType True gives large shortcut tiles; False gives the small list
                ' view.
                g.ShortcutsViewStyle = Resco.Controls.ViewStyle.Large
            Else
                g.ShortcutsViewStyle = Resco.Controls.ViewStyle.Small
            End If
            'neue Code für CustomColor
            g.ShortcutsForeColor = Color.Black
            g.ShortcutsBackColor = Color.Snow
            g.SelShortcutsBackColor = Color.Black
            g.SelShortcutsForeColor = Color.Snow

            menBar.Groups.Add(g)

            ' Sorting by fldRegisterID is constant inside one register, so fldShortCutSort alone
            ' decides the order of the shortcuts.
            sSQL = "SELECT * FROM tblShortCuts WHERE fldCupID = '" & _
                   SqlText(wkCurrCup) & "' AND fldRegisterID = '" & _
                   SqlText(rdr.Item("fldRegisterID")) & "' AND fldLangID = '"
            sSQL += SqlText(LanguageID)
            sSQL += "'"
            sSQL += " ORDER BY fldRegisterID ASC, fldShortCutSort ASC"

            cmd2 = New SqlCeCommand(sSQL, clsDBase.conDatabase)

            rdr2 = cmd2.ExecuteReader
            While rdr2.Read
                shc = New Resco.Controls.Shortcut
                shc.Text = rdr2.Item("fldShortCutName")
                ' This tag travels to frm_Group or frm_Game as their argument, or is compared with
                ' "OV" to open the finals.
                shc.Tag = rdr2.Item("fldShortCutTag")
                shc.AutoTransparent = True
                g.Shortcuts.Add(shc)
            End While

            rdr2.Close()
            rdr2.Dispose()

            cmd2.Dispose()
        End While

        rdr.Close()
        rdr.Dispose()
        cmd.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Closes the pop-up if it is open, then picks the form by tags. A group tagged "Group" opens
    ''' frm_Group with the shortcut tag. A shortcut tagged "OV" opens frm_Finals with the group tag.
    ''' Anything else opens frm_Game with the shortcut tag.
    ''' </summary>
    Private Sub menBar_SelectedShortcutIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles menBar.SelectedShortcutIndexChanged

        'Toolbar wird aufgemacht
        If Me.cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False

            Me.cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        End If

        'Meniindex merken
        Dim idx As Integer = menBar.SelectedIndex

        If menBar.Groups(menBar.SelectedIndex).Tag = "Group" Then
            Cursor.Current = Cursors.WaitCursor
            ' The argument is the Tag of the shortcut selected in the selected group.
            Dim frm As New frm_Group(menBar.Groups(menBar.SelectedIndex).Shortcuts(menBar.Groups(menBar.SelectedIndex).SelectedIndex).Tag)
            clsfull = New clsFullScreen(frm)
            ' The dialog result is ignored here; the menu is reloaded after frm_Group in every
            ' case.
            frm.ShowDialog()
            'neuladen der Cup
            Call LoadCup()
            'Menüindex
            menBar.SelectedIndex = idx

        ElseIf menBar.Groups(menBar.SelectedIndex).Shortcuts(menBar.Groups(menBar.SelectedIndex).SelectedIndex).Tag = "OV" Then
            Cursor.Current = Cursors.WaitCursor
            'Endrundenübersicht
            Dim frm As New frm_Finals(menBar.Groups(menBar.SelectedIndex).Tag)
            clsfull = New clsFullScreen(frm)
            'neuläden wenn zurpck von Group
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call LoadCup()
                'Menüindex
                menBar.SelectedIndex = idx
            End If


        Else
            'Spielanzeige aller Spiele einer Gruppe 
            'Spaltenmenü für die Spiele, falls eine Cup läuft die Ergebisse direkt aus den Spielen gefüllt
            Cursor.Current = Cursors.WaitCursor

            Dim frm As New frm_Game(menBar.Groups(menBar.SelectedIndex).Shortcuts(menBar.Groups(menBar.SelectedIndex).SelectedIndex).Tag)
            clsfull = New clsFullScreen(frm)
            ' Only an OK result reloads the menu and restores the group selection saved in idx.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call LoadCup()
                'Menüindex
                menBar.SelectedIndex = idx
            End If
            frm.Dispose()

        End If
    End Sub




    ''' <summary>
    ''' Tag 1 means the pop-up is open: a click closes it, and any other value opens it with the
    ''' main list.
    ''' </summary>
    Private Sub cmdMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMenu.Click
        'Meniü auf oder zumachen
        If Me.cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False
            Me.cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        Else
            'Meniü soll aufgemacht werden
            advL_MenuSys.Focus()
            Me.cmdMenu.Tag = 1
            wkMenuIndex = MenuType.mnuMain
            ' wkMenuIndex must be mnuMain before this call, or setMenuList builds nothing.
            setMenuList()
            cmdMenu.BorderStyle = BorderStyle.FixedSingle
        End If

    End Sub




    ''' <summary>
    ''' Fills advL_MenuSys with six rows. Each insert position, from 0 to 5, must match the RowIndex
    ''' case in advL_MenuSys_CellClick that handles it: info, overview, update, tipp management,
    ''' manual entry, reset.
    ''' </summary>
    Private Sub setMenuList()
        'Liste für Systemeinstellungen vorbereiten
        'allg.Liste füllen
        'Grösse je nach Zeilenanzahl änderen
        'Farbliche Anpassungen machen
        PlayMenuSound(Soundtype.MenuPopUp)
        Select Case Me.wkMenuIndex

            Case MenuType.mnuMain
                Dim menPos As New System.Drawing.Point(0, 110)
                advL_MenuSys.DataRows.Clear()

                ' Column 0 of each row gets a number and column 1 the caption text from clsLang.
                Dim r As Row = New Resco.Controls.Row(0, 0, 2)


                'Info

                r.Item(0) = 6
                ' Both captions lead to frm_Info in CellClick case 0; only the text depends on the
                ' license.
                If License.REGISTERED Then
                    r.Item(1) = clsLang.getMessage("lbl_MenInfo")
                Else
                    r.Item(1) = clsLang.getMessage("lbl_MenRegister")
                End If
                advL_MenuSys.DataRows.Insert(0, r)

                'Cup überblick
                r = New Resco.Controls.Row(0, 0, 2)
                r.Item(0) = 4
                r.Item(1) = clsLang.getMessage("lbl_MenCupOverview")
                advL_MenuSys.DataRows.Insert(1, r)

                'Tippspiele aktualisieren
                r = New Resco.Controls.Row(0, 0, 2)
                r.Item(0) = 11
                r.Item(1) = clsLang.getMessage("lbl_MenUpdateCup")
                advL_MenuSys.DataRows.Insert(2, r)

                'Tippverwaltung
                r = New Resco.Controls.Row(0, 0, 2)
                r.Item(0) = 9
                r.Item(1) = clsLang.getMessage("lbl_MenTippMangement")
                advL_MenuSys.DataRows.Insert(3, r)

                'Spielergebinisse manuell eingaben
                r = New Resco.Controls.Row(0, 0, 2)
                r.Item(0) = 7
                r.Item(1) = clsLang.getMessage("lbl_MenEnterToss")
                advL_MenuSys.DataRows.Insert(4, r)

                r = New Resco.Controls.Row(0, 0, 2)
                r.Item(0) = 8
                r.Item(1) = clsLang.getMessage("lbl_MenResetCup")
                advL_MenuSys.DataRows.Insert(5, r)

                ' The size and position are fixed, not derived from the row count.
                advL_MenuSys.Location = menPos
                advL_MenuSys.Height = 186
                advL_MenuSys.Width = 180

                advL_MenuSys.BringToFront()
                advL_MenuSys.Focus()
                advL_MenuSys.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Handles a click in the pop-up. The row index selects the action, and the pop-up is closed at
    ''' the end for any row.
    ''' </summary>
    Private Sub advL_MenuSys_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles advL_MenuSys.CellClick
        PlayMenuSound(Soundtype.MenuSelect)
        Select Case Me.wkMenuIndex

            Case MenuType.mnuMain
                'Sichercode Windows Men wegnehmen und zumachen
                advL_MenuSys.Visible = Not (advL_MenuSys.Visible)

                Select Case e.RowIndex
                    Case 0
                        Cursor.Current = Cursors.WaitCursor
                        Dim frm As New frm_Info()
                        clsfull = New clsFullScreen(frm)
                        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then Call LoadCup()
                        frm.Dispose()
                    Case 1
                        Cursor.Current = Cursors.WaitCursor
                        Dim frm As New frm_Overview()
                        clsfull = New clsFullScreen(frm)
                        frm.ShowDialog()
                    Case 2

                        ' Unregistered copies only get a message for the update entry; frm_Update
                        ' is not opened.
                        If License.REGISTERED = False Then
                            MessageBox.Show(clsLang.getMessage("msgInf_NotInShareware"), _
                                    clsLang.getMessage("msgCapt_Shareware"), MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                        Else
                            Cursor.Current = Cursors.WaitCursor
                            ' frmUpdate is not a local: the form is stored outside this method
                            ' while it is shown.
                            frmUpdate = New frm_Update()
                            clsfull = New clsFullScreen(frmUpdate)
                            If frmUpdate.ShowDialog() = Windows.Forms.DialogResult.OK Then Call LoadCup()
                            frmUpdate.Dispose()
                        End If

                    Case 3
                        Cursor.Current = Cursors.WaitCursor
                        Dim frm As New frm_Tipp()
                        clsfull = New clsFullScreen(frm)
                        frm.ShowDialog()
                        frm.Dispose()
                    Case 4
                        Cursor.Current = Cursors.WaitCursor
                        Dim frm As New frm_Lots("All")
                        clsfull = New clsFullScreen(frm)
                        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then Call LoadCup()
                    Case 5
                        ' Button2 makes No the default, so confirming the reset needs an explicit
                        ' Yes.
                        If MessageBox.Show(clsLang.getMessage("msgQ_ResetCup"), _
                                            clsLang.getMessage("msgCapt_Info"), MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                            Cursor.Current = Cursors.WaitCursor
                            pnlSetupOut.Visible = True
                            lblSetupInf.Text = clsLang.getMessage("lbl_MenResetCup")
                            pnlSetupOut.BringToFront()
                            Application.DoEvents()
                            'schauen ob das einles CupUpdate gelingt, falls ja neu laden der Cup

                            If ResetCup(wkCurrCup) = True Then
                                Call LoadCup()
                            End If

                            pnlSetupOut.Visible = False
                            Cursor.Current = Cursors.Default
                        End If
                End Select
        End Select
        ' Puts the three pieces of menu state back to closed after any click, including an
        ' unhandled menu type.
        advL_MenuSys.Visible = False
        Me.cmdMenu.Tag = -1
        wkMenuIndex = MenuType.None
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
    End Sub
    ''' <summary>
    ''' Tag stays 1 here, so after the list loses focus the next cmdMenu click takes the closing
    ''' branch.
    ''' </summary>
    Private Sub advL_MenuSys_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advL_MenuSys.LostFocus
        advL_MenuSys.Visible = False
        cmdMenu.BorderStyle = BorderStyle.Fixed3D
        wkMenuIndex = MenuType.None
    End Sub

    ''' <summary>
    ''' Steps run in order: clear the cup's placings, reset the games, reset the group tables,
    ''' delete tosses, ResetRegisters, and then optionally the current player's tipps. It returns
    ''' True once all steps finish; a failing statement throws and stops the later steps.
    ''' </summary>
    Public Function ResetCup(ByVal CupID As String) As Boolean
        Dim strSQL As String = "UPDATE tblCupInfo SET fldCupWinner = '', fldCupSecond = '', fldCupThird = '' WHERE fldCupID = '"
        strSQL += SqlText(CupID) & "'"
        Dim cmd As New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        'Reset fldTeam1Goals = -1, fldTeam1GoalScorer = '', fldTeam2Goals = -1, fldTeam2GoalScorer = '', fldAddInfo = ''
        'reset teams type --> teams id
        'Final-Spielergebinisse zurückstetzen ausser \Group alle
        strSQL = "UPDATE tblGames SET fldTeam1Goals = -1, fldTeam1GoalScorer = '', fldTeam2Goals = -1, fldTeam2GoalScorer = '', "
        strSQL += "fldAddInfo = '', fldTeam1ID = fldTeam1Type, fldTeam2ID = fldTeam2Type WHERE fldYearID = '" & SqlText(CupID) & "'"
        ' LIKE '_Group' matches one character followed by Group, such as AGroup. Those games keep
        ' their team IDs, while knockout games get fldTeam1ID and fldTeam2ID back from their type
        ' fields.
        strSQL += " AND NOT fldGameType LIKE '_Group'"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        ' This second statement has no game type filter, so group games also lose their scores,
        ' scorers and extra info.
        strSQL = "UPDATE tblGames SET fldTeam1Goals = -1, fldTeam1GoalScorer = '', fldTeam2Goals = -1, fldTeam2GoalScorer = '', "
        strSQL += "fldAddInfo = '' WHERE fldYearID = '" & SqlText(CupID) & "'"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        ' All table statistics go to -1, the same unset marker the games use.
        strSQL = "UPDATE tblGroups SET fldGameCount = -1, fldGroupRank = -1, fldPoints = -1, "
        strSQL += "fldWon = -1, fldDrawn = -1, fldLost = -1, fldGoalsShot = -1, "
        strSQL += "fldGoalsGot = -1 WHERE fldYearID = '" & SqlText(CupID) & "'"

        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        strSQL = "DELETE FROM tblToss WHERE fldYearID = '" & _
                       SqlText(CupID) & "'"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        'Anzahl Winneer, Torschützenkönige etc. auf 0 stellen
        ResetRegisters(CupID)


        ' With no current tipp player the tipps are not touched. Yes deletes the player's tipps
        ' for the cup; No keeps them and sets their points to 0.
        If Not wkTippPlayer = "" Then
            With clsLang
                If MessageBox.Show(.getMessage("msgQ_RestTipps"), _
                                      .getMessage("msgCapt_Info"), MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                       Windows.Forms.DialogResult.Yes Then

                    'Tipp resetten
                    ResetTipp(CupID, True)
                Else
                    ResetTipp(CupID, False)
                End If
            End With

        End If

        Return True
    End Function

    ''' <summary>
    ''' Does what ResetCup does for a single group, whose games have fldGameType equal to GroupID
    ''' followed by Group. It returns True as an Object, since no return type is declared.
    ''' </summary>
    Public Function ResetGroup(ByVal CupID As String, ByVal GroupID As String)
        'Reset fldTeam1Goals = -1, fldTeam1GoalScorer = '', fldTeam2Goals = -1, fldTeam2GoalScorer = '', fldAddInfo = ''
        Dim strSQL As String = "UPDATE tblGames SET fldTeam1Goals = -1, fldTeam1GoalScorer = '', fldTeam2Goals = -1, fldTeam2GoalScorer = '', "
        strSQL += "fldAddInfo = '' WHERE fldYearID = '" & SqlText(CupID) & "'"
        strSQL += " AND fldGameType = '" & SqlText(GroupID) & "Group'"
        Dim cmd As New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        strSQL = "UPDATE tblGroups SET fldGameCount = -1, fldGroupRank = -1, fldPoints = -1, "
        strSQL += "fldWon = -1, fldDrawn = -1, fldLost = -1, fldGoalsShot = -1, "
        strSQL += "fldGoalsGot = -1 WHERE fldYearID = '" & SqlText(CupID) & "'"
        strSQL += " AND fldGroupID = '" & SqlText(GroupID) & "'"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        'Spielansatz löschen
        strSQL = "DELETE FROM tblToss WHERE fldYearID = '" & _
                       SqlText(CupID) & "'"
        strSQL += " AND fldGroupID = '" & SqlText(GroupID) & "'"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.ExecuteNonQuery()

        'teams in Komo. auf Teams setzen
        strSQL = "UPDATE tblGames SET fldTeam1ID = fldTeam1Type WHERE fldTeam1Type LIKE '_" & SqlText(GroupID) & "' AND fldYearID = @CupID"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.Parameters.AddWithValue("@CupID", CupID)
        cmd.ExecuteNonQuery()

        strSQL = "UPDATE tblGames SET fldTeam2ID = fldTeam2Type WHERE fldTeam2Type LIKE '_" & SqlText(GroupID) & "' AND fldYearID = @CupID"
        cmd = New SqlCeCommand(strSQL, clsDBase.conDatabase)
        cmd.Parameters.AddWithValue("@CupID", CupID)
        cmd.ExecuteNonQuery()

        'Anzahl Winneer, Torschützenkönige etc. auf 0 stellen
        ResetRegisters(CupID)

        If Not wkTippPlayer = "" Then
            With clsLang
                If MessageBox.Show(.getMessage("msgQ_RestTipps"), _
                                      .getMessage("msgCapt_Info"), MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                       Windows.Forms.DialogResult.Yes Then

                    ' Passing GroupID followed by Group limits the tipp reset to this group's
                    ' games.
                    ResetTipp(CupID, True, GroupID & "Group")
                Else
                    ResetTipp(CupID, False, GroupID & "Group")
                End If
            End With

        End If

        Return True

    End Function
    ''' <summary>
    ''' Completely chooses between deleting tipps and setting their points to 0. An empty GameType
    ''' covers all of the player's tipps in the cup; otherwise it covers one statement per game of
    ''' that type. There is no Return, so the result is the default False, and the callers here
    ''' ignore it.
    ''' </summary>
    Public Function ResetTipp(ByVal CupID As String, ByVal Completely As Boolean, Optional ByVal GameType As String = "") As Boolean
        'löscht je nach Type Spiel alle Tipps
        If Completely = True Then
            If GameType = "" Then
                Dim strSQL As String = "DELETE FROM tblTipp WHERE fldYearID = '"
                strSQL += SqlText(CupID) & "' AND fldName = '"
                strSQL += wkTippPlayer.Replace("'", "''") & "'"
                Dim cmd As New SqlCeCommand(strSQL, clsDBase.conDatabase)
                cmd.ExecuteNonQuery()
            Else
                Dim strSQL As String = "SELECT fldGameID FROM tblGames WHERE fldYearID = '"
                strSQL += SqlText(CupID) & "' AND fldGameType = '"
                strSQL += SqlText(GameType) & "'"

                Dim cmdSel As New SqlCeCommand(strSQL, clsDBase.conDatabase)
                Dim rdr As SqlCeDataReader = cmdSel.ExecuteReader()
                While rdr.Read()
                    strSQL = "DELETE FROM tblTipp WHERE fldYearID = '"
                    strSQL += SqlText(CupID) & "' AND fldGameID = "
                    ' fldGameID is written without quotes, so the statement compares it as a
                    ' number.
                    strSQL += rdr.Item("fldGameID") & " AND fldName = '"
                    strSQL += wkTippPlayer.Replace("'", "''") & "'"
                    ' cmdSel is reassigned while rdr is open; the reader keeps reading from the
                    ' command that created it.
                    cmdSel = New SqlCeCommand(strSQL, clsDBase.conDatabase)
                    cmdSel.ExecuteNonQuery()
                End While
                rdr.Close()
                rdr.Dispose()
            End If
        Else
            'Punkte resetten
            If GameType = "" Then
                Dim strSQL As String = "UPDATE tblTipp SET fldPoints = 0 WHERE fldYearID = '"
                strSQL += SqlText(CupID) & "' AND fldName = '"
                strSQL += wkTippPlayer.Replace("'", "''") & "'"
                Dim cmd As New SqlCeCommand(strSQL, clsDBase.conDatabase)
                cmd.ExecuteNonQuery()
            Else
                'alle spiele einer Tipgruppe sind gesucht
                Dim strSQL As String = "SELECT fldGameID FROM tblGames WHERE fldYearID = '"
                strSQL += SqlText(CupID) & "' AND fldGameType = '"
                strSQL += SqlText(GameType) & "'"

                Dim cmdSel As New SqlCeCommand(strSQL, clsDBase.conDatabase)
                Dim rdr As SqlCeDataReader = cmdSel.ExecuteReader()

                While rdr.Read()
                    strSQL = "UPDATE tblTipp SET fldPoints = 0 WHERE fldYearID = '"
                    strSQL += SqlText(CupID) & "' AND fldGameID = "
                    strSQL += rdr.Item("fldGameID") & " AND fldName = '"
                    strSQL += wkTippPlayer.Replace("'", "''") & "'"

                    cmdSel = New SqlCeCommand(strSQL, clsDBase.conDatabase)
                    cmdSel.ExecuteNonQuery()
                End While
                rdr.Close()
                rdr.Dispose()
            End If
        End If
    End Function

    ''' <summary>
    ''' A click on the menu bar closes a pop-up left open by an earlier cmdMenu click, resetting all
    ''' three pieces of state.
    ''' </summary>
    Private Sub menBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menBar.Click
        'Menü oben schon einklappen falls in Früheren Klicks schon Meniü aufgemacht wurde
        If Me.cmdMenu.Tag = 1 Then
            advL_MenuSys.Visible = False

            Me.cmdMenu.Tag = -1
            wkMenuIndex = MenuType.None
            cmdMenu.BorderStyle = BorderStyle.Fixed3D
        End If
    End Sub

End Class
