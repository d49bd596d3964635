Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' These tests share one database file in the program folder and the shared connection on
''' modMain.clsDBase, so each test first puts that file into a known state and then reads what the
''' driven program left behind through Sql.
''' </summary>
Public Class StartJobsTests

    ' A first start makes the database; the next start runs the start jobs on it.
    Friend Shared Sub FirstStart()
        ' Removing the database first makes the run below take the first-start path, whatever an
        ' earlier test left in the folder.
        ProgramDriver.RemoveDatabase()
        Dim d As New ProgramDriver()
        d.OnForm(Of frm_Main)(Sub(f) f.Close())
        d.RunProgram()
    End Sub

    Friend Shared Function Sql(ByVal text As String, ParamArray values() As Object) As Object
        Dim cmd As New System.Data.SqlServerCe.SqlCeCommand(text, modMain.clsDBase.conDatabase)
        For Each value As Object In values
            cmd.Parameters.Add(New System.Data.SqlServerCe.SqlCeParameter With {.Value = value})
        Next
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Runs the program once and returns the number of groups on the main form's menu bar at the
    ''' moment the form appears. When a list is given, dialogs are answered No and their texts are
    ''' collected in it, as the asserts on texts.Count show.
    ''' </summary>
    Private Shared Function StartAndClose(Optional ByVal texts As List(Of String) = Nothing) As Integer
        ' Stays 0 if the main form never appears, so a broken start shows up as a failed count
        ' rather than an error here.
        Dim groups As Integer = 0
        Dim d As New ProgramDriver()
        ' The reset asks whether the tips are reset too.
        If texts IsNot Nothing Then d.Answer(DialogResult.No, texts)
        d.OnForm(Of frm_Main)(Sub(f)
                                  groups = f.menBar.Groups.Count
                                  f.Close()
                              End Sub)
        d.RunProgram()
        Return groups
    End Function

    <Fact>
    Public Sub ARegisterFileInTheFolderIsLoadedAndKeptAsBackup()
        FirstStart()
        ' With both tables emptied, the five groups asserted below can only come from the register
        ' file copied next.
        Sql("DELETE FROM tblShortCuts")
        Sql("DELETE FROM tblRegisters")
        Dim rcfg As String = Path.Combine(ProgramDriver.Folder, "New.Rcfg")
        ' The shipped backup serves as the source, and True overwrites a New.Rcfg left by an
        ' earlier run.
        File.Copy(Path.Combine(ProgramDriver.Folder, "WC2006-Lok.Rcfg.bak"), rcfg, True)
        Assert.Equal(5, StartAndClose())
        Assert.False(File.Exists(rcfg))
        Assert.True(File.Exists(rcfg & ".bak"))
        ' Deleting the backup keeps it from being found again by later starts.
        File.Delete(rcfg & ".bak")
    End Sub

    <Fact>
    Public Sub AnOldVersionHasItsGameDataResetAndReloaded()
        FirstStart()
        ' A 3:1 score and stadium "X" on game 1 give the reset something visible to undo.
        Sql("UPDATE tblGames SET fldTeam1Goals = 3, fldTeam2Goals = 1, fldGameStadium = ? WHERE fldGameID = 1", "X")
        Sql("UPDATE tblConfigs SET fldVersion = ?", "1.0.0.0")
        Dim texts As New List(Of String)
        Assert.Equal(5, StartAndClose(texts))
        Assert.Equal(1, texts.Count)
        Assert.Equal("1.0.1.0", Sql("SELECT fldVersion FROM tblConfigs WHERE fldID = 0"))
        Assert.Equal(-1, CInt(Sql("SELECT fldTeam1Goals FROM tblGames WHERE fldGameID = 1")))
        Assert.Equal("Allianz Arena", Sql("SELECT fldGameStadium FROM tblGames WHERE fldGameID = 1"))
        Assert.Equal("GER", Sql("SELECT fldTeam1ID FROM tblGames WHERE fldGameID = 1"))
        ' A cup file whose first match cannot be stored keeps the cup's matches.
        Sql("UPDATE tblConfigs SET fldVersion = ?", "1.0.0.0")
        Dim conf As String = Path.Combine(ProgramDriver.Folder, "WC2006-Conf.Ccfg")
        Dim original As String = File.ReadAllText(conf)
        ' The count of 1 removes only the first stadium element, so just the cup's first match
        ' becomes unstorable.
        File.WriteAllText(conf, New Text.RegularExpressions.Regex("<fldGameStadium>[^<]*</fldGameStadium>").Replace(original, "", 1))
        Try
            StartAndClose(texts)
        Finally
            ' The cup file is restored even if the start throws, because later tests load it.
            File.WriteAllText(conf, original)
        End Try
        ' All 64 games are still there, so the failed reload did not leave the table emptied.
        Assert.Equal(64L, Sql("SELECT COUNT(*) FROM tblGames"))
    End Sub

    <Fact>
    Public Sub AFirstStartWithoutTheCupFileShowsWhyAndLeavesNoDatabase()
        ProgramDriver.RemoveDatabase()
        Dim conf As String = Path.Combine(ProgramDriver.Folder, "WC2006-Conf.Ccfg")
        ' With no database and the cup file moved aside, the first start cannot build the cup.
        File.Move(conf, conf & ".away")
        Dim texts As New List(Of String)
        Try
            Dim d As New ProgramDriver()
            d.Answer(DialogResult.OK, texts)
            ' Closes a connection left open by an earlier test before the program starts again
            ' without a database.
            If modMain.clsDBase IsNot Nothing Then modMain.clsDBase.conDatabase.Close()
            ' The script starts at once: the message comes before the main screen.
            d.Run(AddressOf modMain.main)
        Finally
            ' Putting the cup file back in Finally keeps the folder intact for the other tests.
            File.Move(conf & ".away", conf)
        End Try
        Assert.Contains("WC2006-Conf.Ccfg", texts(0))
        Assert.False(File.Exists(Path.Combine(ProgramDriver.Folder, "dbmySoccer.sdf")))
    End Sub

    <Fact>
    Public Sub MoreThanTenResultsStopAnUnlicensedStart()
        FirstStart()
        ' Eleven games with results is one more than the ten the shareware check allows.
        Sql("UPDATE tblGames SET fldTeam1Goals = 1, fldTeam2Goals = 0 WHERE fldGameID <= 11")
        Dim texts As New List(Of String)
        Dim d As New ProgramDriver()
        d.Answer(DialogResult.OK, texts)
        d.OnForm(Of frm_Info)(Sub(f)
                                  ' The info screen's first toolbar button is Cancel.
                                  Dim click As Reflection.MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                  click.Invoke(f.tbarMain, New Object() {New ToolBarButtonClickEventArgs(f.tbarMain.Buttons(0))})
                              End Sub)
        ' RunProgram returns only when the program has ended.
        d.RunProgram()
        Assert.Equal({"The shareware version holds at most ten results. Please register to go on."}, texts.ToArray())
        ' Removing the database keeps the over-limit results out of later tests.
        ProgramDriver.RemoveDatabase()
    End Sub

    <Fact>
    Public Sub ABackupBecomesTheDatabaseWhenThereIsNone()
        FirstStart()
        ' The 4:2 score marks game 1, so the assert can tell the backup's data from a freshly
        ' built cup.
        Sql("UPDATE tblGames SET fldTeam1Goals = 4, fldTeam2Goals = 2 WHERE fldGameID = 1")
        ' Closing the connection releases the file so it can be renamed.
        modMain.clsDBase.conDatabase.Close()
        Dim db As String = Path.Combine(ProgramDriver.Folder, "dbmySoccer.sdf")
        ' Only dbmySoccer.sdf.bak is left, and the next start must take it as the database.
        File.Move(db, db & ".bak")
        Assert.Equal(5, StartAndClose())
        Assert.Equal(4, CInt(Sql("SELECT fldTeam1Goals FROM tblGames WHERE fldGameID = 1")))
        ProgramDriver.RemoveDatabase()
    End Sub

End Class
