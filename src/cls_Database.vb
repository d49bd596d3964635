' Opens, or builds on first use, a password-protected SQL Server CE database file in the folder
' held by sAppPath, and keeps the open connection in the public conDatabase field for other code.
' The constructor checks for the file. If it is missing, createDatabase either copies a .bak copy
' into place or creates the schema, inserts one config row and loads seed rows through FillData,
' then closes its connection, after which the constructor reopens it through connectDataBase.
' FillData reads an XML file into a DataSet and copies its tables into the database over
' conDatabase, so that connection must already be open when it is called. GetRegisterTeamName
' looks up a team name for LanguageID and, when none is stored, builds a label from the team ID.
Imports OpenNETCF
Imports System.Data.SqlServerCe

Public Class cls_Database

    '*****************************************************************
    Public conDatabase As SqlCeConnection

    ''' <summary>
    ''' Leaves conDatabase open when the file existed or was just created. If createDatabase returns
    ''' False, no connection is opened here, and conDatabase is either Nothing or the closed
    ''' connection from the failed build.
    ''' </summary>
    Public Sub New()
        '1st. Check if Database exists and if not create new one.
        If existsDataBase() = True Then
            connectDataBase(True)
        Else
            If createDatabase() = True Then
                ' createDatabase closes its own connection before returning True, or never opened
                ' one on the .bak path, so a fresh connection must be opened here.
                connectDataBase(True)
            End If
        End If
    End Sub

    'Database is created in the App folder to be
    'able to be saved outside memory devices
    Private Function existsDataBase() As Boolean
        ' Only checks that the file is present. A damaged file still counts as existing, and the
        ' open attempt in connectDataBase then reports the error in a message box.
        Return System.IO.File.Exists(sAppPath & "\dbmySoccer.sdf")
    End Function

    ''' <summary>
    ''' Declared without a type, so it returns Object. Each read yields a different string made by
    ''' OpenNETCF's GuidEx.
    ''' </summary>
    ReadOnly Property NewGUID()
        Get
            'Creates a new GUID
            Return OpenNETCF.GuidEx.NewGuid.ToString
        End Get
    End Property

    '****************************************************************************************************************
    'Creates a new Database with all tables etc...
    Private Function createDatabase() As Boolean

        ' set flag because DB structure must be updated
        wkFirstRun = True

        ' wkFirstRun is set above before either branch runs, so it stays True after the copy,
        ' after a full build and after a failed build. A .bak file short-circuits the build: it
        ' overwrites the target and no schema or seed step runs. This copy sits outside any Try,
        ' so an IO error here leaves the constructor as an exception.
        If System.IO.File.Exists(sAppPath & "\dbmySoccer.sdf.bak") Then
            'You have to create a new File in order for
            '.BAK file to be used. This file MUST HAVE AN ENGLISH VERSION (WC2006-Lok.Rcfg)
            'NOT the conf File (WC2006-Conf.Ccfg) is copied so that
            'It does NOT have to be deleted from the assembly !!!
            System.IO.File.Copy(sAppPath & "\dbmySoccer.sdf.bak", sAppPath & "\dbmySoccer.sdf", True)
            ' Copying the .Rcfg.bak file is best effort. If it fails, the error is swallowed and
            ' the database copy still counts as success.
            Try
                System.IO.File.Copy(sAppPath & "\WC2006-Lok.Rcfg.bak", sAppPath & "\WC2006-Lok.Rcfg", True)
            Catch exc As Exception
            End Try
            ' Returns True without opening conDatabase; the constructor opens it next.
            createDatabase = True
            Exit Function
        End If

        ' Every step from here shares one Try. A failure in engine creation, any CREATE TABLE, the
        ' config insert, FillData or the final file copy jumps to the Catch, which deletes the
        ' half-built file.
        Try

        'Create the Database with a Password
            Dim engine As SqlCeEngine = New SqlCeEngine("Data Source = " & sAppPath & "\dbmySoccer.sdf; password = <DB_PASSWORD>")
        ' SqlCeEngine.CreateDatabase fails if the file already exists, which existsDataBase has
        ' ruled out for the constructor's call. The engine is only needed to create the file and
        ' is disposed before the connection opens.
        engine.CreateDatabase()
            engine.Dispose()


        Dim sSQL As String
            ' This must match the engine's string above and the one in connectDataBase, or the
            ' created file cannot be opened with the same password.
            Dim CurrentConnectionString As String = "Data Source = " & sAppPath & "\dbmySoccer.sdf; password = <DB_PASSWORD>"

        conDatabase = New SqlCeConnection
            conDatabase.ConnectionString = CurrentConnectionString
        conDatabase.Open()

            'Teams in every language
            sSQL = "CREATE TABLE tblTeams ("
            ' Keyed by language and team ID, so each team has one name per language.
            ' GetRegisterTeamName reads it with both keys.
            sSQL = sSQL & "fldLangID nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldTeamID nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldTeamName nvarchar(80) NOT NULL, Primary Key (fldLangID, fldTeamID))"
            ' cmd_0 is reused for tblStadiums and tblGroups by changing CommandText. Later tables
            ' get a new command on the same connection, and tblConfigs reuses the last of those.
            Dim cmd_0 As New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Stadiums
            sSQL = "CREATE TABLE tblStadiums ("
            sSQL = sSQL & "fldLangID nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldCity nvarchar(80) NOT NULL, "
            sSQL = sSQL & "fldName nvarchar(80) NOT NULL, "
            ' The key is language plus stadium name, not city. fldCapacity becomes 0 only when an
            ' insert leaves the column out entirely.
            sSQL = sSQL & "fldCapacity int DEFAULT 0, Primary Key (fldLangID, fldName))"
            cmd_0.CommandText = sSQL
            cmd_0.ExecuteNonQuery()

            'Group Ranking Table
            sSQL = "CREATE TABLE tblGroups ("
            sSQL = sSQL & "fldYearID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldGroupID nvarchar(1) NOT NULL, "
            sSQL = sSQL & "fldGroupNumber nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldTeamID nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldGameCount int DEFAULT 0, "
            sSQL = sSQL & "fldGroupRank int DEFAULT 0, "
            sSQL = sSQL & "fldPoints int DEFAULT 0, "
            sSQL = sSQL & "fldWon int DEFAULT 0, "
            sSQL = sSQL & "fldDrawn int DEFAULT 0, "
            sSQL = sSQL & "fldLost int DEFAULT 0, "
            sSQL = sSQL & "fldGoalsShot int DEFAULT 0, "
            ' The key is fldYearID plus fldGroupNumber, so each slot appears once per cup, and
            ' fldGroupID is not part of the key. FillData later writes fldTeamID per slot from
            ' tblTeamConfig.
            sSQL = sSQL & "fldGoalsGot int DEFAULT 0, Primary Key (fldYearID, fldGroupNumber))"
            cmd_0.CommandText = sSQL
            cmd_0.ExecuteNonQuery()

            'Games
            sSQL = "CREATE TABLE tblGames ("
            sSQL = sSQL & "fldYearID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldGameID int NOT NULL, "
            sSQL = sSQL & "fldGameType nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldGameDate datetime NOT NULL, "
            sSQL = sSQL & "fldGameStadium nvarchar(80) NOT NULL, "
            ' FillData matches fldTeam1Type and fldTeam2Type against the same group code it uses
            ' for tblGroups.fldGroupNumber, and fills the matching side's team ID.
            sSQL = sSQL & "fldTeam1Type nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldTeam1ID nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldTeam1Goals int DEFAULT 0, "
            sSQL = sSQL & "fldTeam1GoalScorer ntext, "
            sSQL = sSQL & "fldTeam2Type nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldTeam2ID nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldTeam2Goals int DEFAULT 0, "
            sSQL = sSQL & "fldTeam2GoalScorer ntext, "
            sSQL = sSQL & "fldAddInfo nvarchar(200) DEFAULT '', "
            ' Rows inserted without fldReadOnly get 1.
            sSQL = sSQL & "fldReadOnly bit DEFAULT 1, Primary Key (fldYearID, fldGameID))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Cup Information
            sSQL = "CREATE TABLE tblCupInfo ("
            sSQL = sSQL & "fldLangID nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldCupID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldCupTitle nvarchar(50) NOT NULL, "
            sSQL = sSQL & "fldCupYear int NOT NULL, "
            sSQL = sSQL & "fldCupCountry nvarchar(80) NOT NULL, "
            sSQL = sSQL & "fldCupTeamsCount int DEFAULT 0, "
            sSQL = sSQL & "fldCupStartDate datetime DEFAULT '', "
            sSQL = sSQL & "fldCupEndDate datetime DEFAULT '', "
            sSQL = sSQL & "fldCupWinner nvarchar(80) DEFAULT '', "
            sSQL = sSQL & "fldCupSecond nvarchar(80) DEFAULT '', "
            ' Keyed by language and cup ID, so one cup can have a row per language.
            sSQL = sSQL & "fldCupThird nvarchar(80) DEFAULT '', Primary Key(fldLangID, fldCupID))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Registers
            sSQL = "CREATE TABLE tblRegisters ("
            sSQL = sSQL & "fldLangID nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldCupID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldRegisterID int NOT NULL, "
            sSQL = sSQL & "fldRegisterName nvarchar(50) NOT NULL, "
            sSQL = sSQL & "fldRegisterTag nvarchar(20) NOT NULL, "
            ' One register per language, cup and register ID.
            sSQL = sSQL & "fldRegisterBarType bit NOT NULL, Primary Key (fldLangID, fldCupID, fldRegisterID))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Register Shortcuts
            sSQL = "CREATE TABLE tblShortCuts ("
            sSQL = sSQL & "fldLangID nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldCupID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldRegisterID int NOT NULL, "
            sSQL = sSQL & "fldShortCutName nvarchar(250) NOT NULL, "
            sSQL = sSQL & "fldShortCutTag nvarchar(10) NOT NULL, "
            ' fldShortCutTag is text, but FillData runs CInt on it to decide whether to rebuild
            ' fldShortCutName. Only tags that convert to a non-zero number get a generated name.
            sSQL = sSQL & "fldShortCutSort int NOT NULL, Primary Key (fldLangID, fldCupID, fldRegisterID, fldShortCutTag))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Toss Result
            sSQL = "CREATE TABLE tblToss ("
            sSQL = sSQL & "fldYearID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldGroupID nvarchar(1) NOT NULL, "
            sSQL = sSQL & "fldGroupNumber nvarchar(2) NOT NULL, "
            sSQL = sSQL & "fldTeamID nvarchar(3) NOT NULL, "
            sSQL = sSQL & "fldCalcRank int NOT NULL, "
            ' Same key as tblGroups, so there is one toss row per group slot per cup.
            sSQL = sSQL & "fldGroupRank int NOT NULL, Primary Key (fldYearID, fldGroupNumber))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Quiz Main Configurations
            sSQL = "CREATE TABLE tblTipp ("
            sSQL = sSQL & "fldYearID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldName nvarchar(250) NOT NULL, "
            sSQL = sSQL & "fldGameID int NOT NULL, "
            ' A row inserted without tips gets -1 in both columns, a value no goal count can
            ' equal.
            sSQL = sSQL & "fldTeam1Tipp int NOT NULL DEFAULT -1, "
            sSQL = sSQL & "fldTeam2Tipp int NOT NULL DEFAULT -1, "
            sSQL = sSQL & "fldPoints int NOT NULL DEFAULT 0, Primary Key (fldYearID, fldName, fldGameID))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Quiz Configurations
            sSQL = "CREATE TABLE tblTippSettings("
            sSQL = sSQL & "fldYearID nvarchar(10) NOT NULL, "
            sSQL = sSQL & "fldName nvarchar (250) NOT NULL, "
            sSQL = sSQL & "fldPtsMatch int NOT NULL DEFAULT 0, "
            ' One settings row per name per cup.
            sSQL = sSQL & "fldPtsDiff int NOT NULL DEFAULT 0, Primary Key (fldYearID, fldName))"
            cmd_0 = New SqlCeCommand(sSQL, conDatabase)
            cmd_0.CommandType = CommandType.Text
            cmd_0.ExecuteNonQuery()

            'Configurations
            sSQL = "CREATE TABLE tblConfigs ("
            sSQL = sSQL & "fldID int, "
            sSQL = sSQL & "fldVersion ntext, "
            sSQL = sSQL & "fldAdd1 ntext DEFAULT '', fldAdd2 ntext DEFAULT '', fldAdd3 ntext DEFAULT '', "
            sSQL = sSQL & "fldLastCupID nvarchar(50), "
            ' tblConfigs has no primary key. fldTimeStamp takes the insert time from GetDate when
            ' an insert omits it.
            sSQL = sSQL & "fldTimeStamp datetime DEFAULT GetDate())"
            cmd_0.CommandText = sSQL
            cmd_0.ExecuteNonQuery()

            'Default Config Entry
            sSQL = "INSERT INTO tblConfigs (fldID, fldVersion, fldLastCupID) VALUES (0, '"
            sSQL = sSQL & "1.0.1.0', 'WC2006')"
            cmd_0.CommandText = sSQL
            cmd_0.ExecuteNonQuery()

            'Now fill all data in the DB with Cups, Teams and Stadiums till the DB is running
            If FillData(sAppPath & "\WC2006-Conf.Ccfg") Then
                ' an English worldchampionship will be set as default
                System.IO.File.Copy(sAppPath & "\WC2006-Lok.Rcfg.bak", sAppPath & "\WC2006-Lok.Rcfg", True)
            End If

            ' FillData either returns True or throws, so the .Rcfg.bak copy above runs after every
            ' successful load. That copy is inside the Try, so if it fails the Catch deletes the
            ' database. The connection is closed here, and the constructor opens a new one.
            conDatabase.Close()
            cmd_0.Dispose()

            Return True

        Catch sqlExc As Exception
            ' Catches every exception type, not only SqlCeException, so IO and XML errors from
            ' FillData or the file copy land here too.
            MessageBox.Show(sqlExc.Message)
            ' The engine can fail before a connection was made.
            If Not conDatabase Is Nothing Then conDatabase.Close()
            ' Removing the partial file makes existsDataBase return False on the next start, so
            ' the whole build runs again. File.Delete does not throw when the file was never
            ' created.
            System.IO.File.Delete(sAppPath & "\dbmySoccer.sdf")
            Return False
        End Try
    End Function

    'Connect/Disconnect to Database File
    Private Function connectDataBase(ByVal boolStatus As Boolean) As Boolean
        ' True opens a new connection and returns whether that worked. False closes the current
        ' connection, ignores any error including conDatabase being Nothing, and ends with no
        ' Return, so it yields False.
        If boolStatus = True Then
            Try
                Dim CurrentConnectionString As String = "Data Source = " & sAppPath & "\dbmySoccer.sdf; password = <DB_PASSWORD>"

                conDatabase = New SqlCeConnection
                conDatabase.ConnectionString = CurrentConnectionString
                conDatabase.Open()
                Return True

            Catch sqlExc As SqlCeException
                MessageBox.Show(sqlExc.Message)
                Return False
            End Try
        ElseIf boolStatus = False Then
            Try
                conDatabase.Close()
            Catch e As Exception
            End Try
        End If
    End Function

    'This function fills in all Datas from the
    'Configuration xml file which comes with the
    'Application package to fill automatically all
    'registered competitions.
    Public Function FillData(ByVal ConfFile As String) As Boolean
        ' The DoEvents calls let the form repaint the setup label between stages. The file
        ' extension chooses what is loaded: .Ccfg loads cups, teams, stadiums, group slots and
        ' games, then assigns teams to slots; any other extension loads registers and shortcuts. A
        ' table absent from the XML makes its For Each fail on a null Rows, and that block's Catch
        ' skips it.
        System.Windows.Forms.Application.DoEvents()

        Dim strSQL As String
        Dim oCommand As New SqlCeCommand()

        Dim oAdapter As SqlCeDataAdapter
        Dim oBuilder As SqlCeCommandBuilder
        Dim oDataSet As DataSet
        Dim oRow As DataRow

        'Now fill data from the Conf File
        Dim ds As New DataSet
        ' A missing or malformed file throws here. Nothing in this method catches it; createDatabase
        ' shows it and deletes the partly built database.
        ds.ReadXml(ConfFile)

        'Fill all Cups from the File
        If ConfFile.EndsWith(".Ccfg") Then
            ' The label shows the setup message with a dot count that changes from stage to stage.
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " ."
            System.Windows.Forms.Application.DoEvents()
            strSQL = "SELECT * FROM tblCupInfo"
            ' Adapter-based stages fill an empty DataSet from the database to get the table
            ' schema, import the XML rows, and push them with Update. ImportRow keeps each row's
            ' state, and rows read by ReadXml are Added, so Update turns them into INSERTs. The
            ' Fill call is outside the Try, so a database error here leaves FillData as an
            ' exception.
            oAdapter = New SqlCeDataAdapter(strSQL, Me.conDatabase)
            oDataSet = New DataSet()
            oAdapter.Fill(oDataSet, "tblCupInfo")

            ' The builder is never referenced again. Constructing it attaches it to the adapter,
            ' and Update then uses it to generate the INSERT commands.
            oBuilder = New SqlCeCommandBuilder(oAdapter)
            Try
                For Each oRow In ds.Tables("tblCupInfo").Rows
                    oDataSet.Tables(0).ImportRow(oRow)
                Next
                Try
                    ' Update stops at the first failing row, such as a duplicate key. Rows already
                    ' sent stay written, the rest are dropped, and FillData still returns True.
                    oAdapter.Update(oDataSet.Tables(0))
                Catch exc As Exception
                End Try
                oAdapter.Dispose()

            Catch eExc As Exception
            End Try

            'Get all Team Names und insert them into the DB
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " .."
            System.Windows.Forms.Application.DoEvents()
            Try
                ' Teams use one parameterized INSERT per row, so a failing row, such as a
                ' duplicate language and team ID, is skipped on its own, unlike the adapter
                ' batches.
                For Each oRow In ds.Tables("tblTeams").Rows
                    strSQL = "INSERT INTO tblTeams (fldLangID, fldTeamID, fldTeamName) VALUES ("
                    strSQL = strSQL & "@LangID, @TeamID, @TeamName)"
                    Dim command As New SqlCeCommand(strSQL, conDatabase)
                    command.Parameters.AddWithValue("@LangID", oRow("fldLangID"))
                    command.Parameters.AddWithValue("@TeamID", oRow("fldTeamID"))
                    command.Parameters.AddWithValue("@TeamName", oRow("fldTeamName").ToString)
                    Try
                        command.ExecuteNonQuery()
                    Catch myExc As Exception
                    End Try
                Next
            Catch eExc As Exception
            End Try

            'Get all Stadiums und insert them into the DB
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " ..."
            System.Windows.Forms.Application.DoEvents()
            Try
                For Each oRow In ds.Tables("tblStadiums").Rows
                    strSQL = "INSERT INTO tblStadiums (fldLangID, fldCity, fldName, fldCapacity) VALUES ("
                    strSQL = strSQL & "@LangID, @City, @Name, @Capacity)"
                    Dim command As New SqlCeCommand(strSQL, conDatabase)
                    command.Parameters.AddWithValue("@LangID", oRow("fldLangID").ToString)
                    command.Parameters.AddWithValue("@City", oRow("fldCity").ToString)
                    command.Parameters.AddWithValue("@Name", oRow("fldName").ToString)
                    ' The raw value is passed, so a DBNull from the XML is sent as NULL rather
                    ' than letting the column default apply.
                    command.Parameters.AddWithValue("@Capacity", oRow("fldCapacity"))
                    Try
                        command.ExecuteNonQuery()
                    Catch myExc As Exception
                    End Try
                Next
            Catch eExc As Exception
            End Try

            'Get all Group Ranking entries
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " ...."
            System.Windows.Forms.Application.DoEvents()

            strSQL = "SELECT * FROM tblGroups"
            oAdapter = New SqlCeDataAdapter(strSQL, Me.conDatabase)
            System.Windows.Forms.Application.DoEvents()
            oDataSet = New DataSet()
            oAdapter.Fill(oDataSet, "tblGroups")

            oBuilder = New SqlCeCommandBuilder(oAdapter)
            Try
                ' fldTeamID is NOT NULL, so each group row must carry a team ID in the XML; the
                ' tblTeamConfig step below overwrites it.
                For Each oRow In ds.Tables("tblGroups").Rows
                    System.Windows.Forms.Application.DoEvents()
                    oDataSet.Tables(0).ImportRow(oRow)
                Next
                Try
                    oAdapter.Update(oDataSet.Tables(0))
                Catch exc As Exception
                End Try
                oAdapter.Dispose()

            Catch eExc As Exception
            End Try

            'Now fill the Games to groups
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " ."
            System.Windows.Forms.Application.DoEvents()
            strSQL = "SELECT * FROM tblGames"
            oAdapter = New SqlCeDataAdapter(strSQL, Me.conDatabase)
            System.Windows.Forms.Application.DoEvents()
            oDataSet = New DataSet()
            oAdapter.Fill(oDataSet, "tblGames")

            oBuilder = New SqlCeCommandBuilder(oAdapter)
            Try
                For Each oRow In ds.Tables("tblGames").Rows
                    System.Windows.Forms.Application.DoEvents()
                    oDataSet.Tables(0).ImportRow(oRow)
                Next
                Try
                    oAdapter.Update(oDataSet.Tables(0))
                Catch exc As Exception
                End Try
                oAdapter.Dispose()

            Catch eExc As Exception
            End Try


            'Update all tblGames and tblGroups from Configuration Table
            Try
                ' Runs after groups and games are stored. One command with three parameters is
                ' reused for three statements. Example: a config row with cup X, group A1 and team
                ' T sets tblGroups row (X, A1) to T, then sets fldTeam1ID to T in every X game
                ' whose fldTeam1Type is A1, and fldTeam2ID likewise for fldTeam2Type.
                For Each oRow In ds.Tables("tblTeamConfig").Rows
                    strSQL = "UPDATE tblGroups SET fldTeamID = @TeamID"
                    strSQL = strSQL & " WHERE fldYearID = @CupID"
                    strSQL = strSQL & " AND fldGroupNumber = @GroupID"
                    Dim command As New SqlCeCommand(strSQL, conDatabase)
                    command.Parameters.AddWithValue("@TeamID", oRow("fldTeamID"))
                    command.Parameters.AddWithValue("@CupID", oRow("fldCupID"))
                    command.Parameters.AddWithValue("@GroupID", oRow("fldGroupID"))
                    ' These statements have no inner Try, so one failure ends the loop through the
                    ' outer Catch and later config rows are not applied.
                    command.ExecuteNonQuery()

                    strSQL = "UPDATE tblGames SET fldTeam1ID = @TeamID"
                    strSQL = strSQL & " WHERE fldTeam1Type = @GroupID"
                    strSQL = strSQL & " AND fldYearID = @CupID"
                    command.CommandText = strSQL
                    command.ExecuteNonQuery()

                    strSQL = "UPDATE tblGames SET fldTeam2ID = @TeamID"
                    strSQL = strSQL & " WHERE fldTeam2Type = @GroupID"
                    strSQL = strSQL & " AND fldYearID = @CupID"
                    command.CommandText = strSQL
                    command.ExecuteNonQuery()
                Next

            Catch eExc As Exception
            End Try

        Else
            ' Any file that does not end in .Ccfg, including a different extension, takes this
            ' branch and loads only registers and shortcuts.
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " .."
            System.Windows.Forms.Application.DoEvents()

            'Get all Registers und insert them into the DB
            strSQL = "SELECT * FROM tblRegisters"
            oAdapter = New SqlCeDataAdapter(strSQL, Me.conDatabase)
            oDataSet = New DataSet()
            oAdapter.Fill(oDataSet, "tblRegisters")

            oBuilder = New SqlCeCommandBuilder(oAdapter)
            Try
                For Each oRow In ds.Tables("tblRegisters").Rows
                    oDataSet.Tables(0).ImportRow(oRow)
                Next
                Try
                    oAdapter.Update(oDataSet.Tables(0))
                Catch exc As Exception
                End Try
                oAdapter.Dispose()

            Catch eExc As Exception
            End Try

            'Get all ShortCuts und insert them into the DB
            frmMain.lblSetupInf.Text = clsLang.getMessage("lbl_SetupInf") & " ..."
            System.Windows.Forms.Application.DoEvents()
            strSQL = "SELECT * FROM tblShortCuts"
            oAdapter = New SqlCeDataAdapter(strSQL, Me.conDatabase)
            oDataSet = New DataSet()
            oAdapter.Fill(oDataSet, "tblShortCuts")

            oBuilder = New SqlCeCommandBuilder(oAdapter)
            ' fill shortcut names dynamically
            Dim strSaveLanguageID As String = LanguageID

            Try
                ' Only shortcuts whose fldLangID equals the current LanguageID are stored; rows
                ' for other languages in the file are ignored.
                For Each oRow In ds.Tables("tblShortCuts").Select("fldLangID = '" & LanguageID & "'")
                    Try
                        ' CInt throws on a non-numeric tag, and the inner Catch keeps the XML
                        ' name. A tag of 0 converts to False and also keeps it. Any other number,
                        ' for example tag 3, takes its name from GetRegisterCaption for the row's
                        ' cup and tag.
                        If CInt(oRow("fldShortCutTag")) Then
                            oRow("fldShortCutName") = GetRegisterCaption(oRow("fldCupID"), oRow("fldShortCutTag"))
                        End If
                    Catch exc As Exception
                    End Try

                    ' The row is imported whether or not renaming succeeded. It is still in Added
                    ' state after the edit, so Update inserts it.
                    oDataSet.Tables(0).ImportRow(oRow)
                Next
                Try
                    oAdapter.Update(oDataSet.Tables(0))
                Catch exc As Exception
                End Try
                oAdapter.Dispose()

            Catch eExc As Exception
            End Try
        End If

        Return True
    End Function

    '****************************************************************************************************************
    'Tries to get the Team names of eliminated teams from the
    'Database regarding the selected language. Adds a string
    'identifier like round of 16, quarterfinal etc...
    '****************************************************************************************************************
    Private Function GetRegisterTeamName(ByVal TeamID As String, Optional ByVal ShortName As Boolean = False) As String
        Dim cmd As SqlCeCommand
        Dim strSQL As String

        strSQL = "SELECT fldTeamName FROM tblTeams WHERE fldTeamID = @TeamID"
        strSQL = strSQL & " AND fldLangID = @LangID"
        cmd = New SqlCeCommand(strSQL, conDatabase)
        cmd.Parameters.AddWithValue("@TeamID", TeamID)
        cmd.Parameters.AddWithValue("@LangID", LanguageID)

        ' ExecuteScalar runs the query twice, once for the test and once for the value. No
        ' matching row returns Nothing, which sends control to the label branch.
        If Not cmd.ExecuteScalar Is Nothing Then
            GetRegisterTeamName = cmd.ExecuteScalar.ToString
        Else
            'This team was eliminated or isn't in the current group, 
            'so get the round in which it was eliminated or the group 
            'defaults from IN Version or as it is named
            ' TeamID must have at least one character, or Substring throws. The first character
            ' picks the label: "S" is winner, "Z" is runner-up, anything else is loser. The rest
            ' becomes suff.
            Dim pref As String = TeamID.Substring(0, 1)
            ' A single-character TeamID leaves suff empty. CInt then throws, and the Catch appends
            ' the group label followed by a space and nothing else.
            Dim suff As String = TeamID.Substring(1, (TeamID.Length - 1))
            If pref = "S" Then
                GetRegisterTeamName = clsLang.getMessage("lbl_Winner") & " "
            ElseIf pref = "Z" Then
                GetRegisterTeamName = clsLang.getMessage("lbl_RunnerUp") & " "
            Else
                GetRegisterTeamName = clsLang.getMessage("lbl_Looser") & " "
            End If

            Try
                ' A numeric suffix adds the match label, and a non-numeric one throws into the
                ' Catch, which adds the group label. Example: S49 gives the winner label, the
                ' match label and 49, while ZA gives the runner-up label, the group label and A. A
                ' suffix of 0 is False here, so only the prefix label with its trailing space is
                ' returned.
                If CInt(suff) Then
                    If Not ShortName Then
                        GetRegisterTeamName = GetRegisterTeamName & clsLang.getMessage("lbl_Match") & " " & suff
                    Else
                        GetRegisterTeamName = GetRegisterTeamName & clsLang.getMessage("lbl_MatchShort") & " " & suff
                    End If
                End If
            Catch e As Exception
                ' this is a group letter
                If Not ShortName Then
                    GetRegisterTeamName = GetRegisterTeamName & clsLang.getMessage("lbl_Group") & " " & suff
                Else
                    GetRegisterTeamName = GetRegisterTeamName & clsLang.getMessage("lbl_GroupShort") & " " & suff
                End If
            End Try

        End If
    End Function


End Class
