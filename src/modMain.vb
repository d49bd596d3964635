' Holds the program's shared state, its start-up path and the helpers the forms call. main creates
' the sound player, finds the application folder and opens the database through cls_Database. It
' then writes the running assembly version into tblConfigs, sets swUpdateGameData, loads the tip
' player name and runs frmMain. The query helpers use the connection in clsDBase, so main must
' have opened it before any of them runs; the team and stadium queries also filter rows by
' LanguageID. Other helpers load flag bitmaps, play menu sounds, list files in the application
' folder and rebuild toolbar buttons, which are kept in WithEvents fields.
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports OpenNETCF
Imports OpenNETCF.Windows.Forms
Imports pocketWorks.dev

Module modMain

    Public Enum Soundtype
        MenuPopUp = 0
        MenuSelect = 1
    End Enum

    Public Enum tbarType
        dialog = 0
        choice = 1
    End Enum

    ''' <summary>
    ''' Assigned only in main; every query helper below runs its commands on its conDatabase
    ''' connection.
    ''' </summary>
    Public clsDBase As cls_Database

    Public sAppPath As String

    Public frmMain As New frm_Main

    Public clsMatches As New cls_Matches()

    Public swUpdateGameData As Boolean = False

    ''' <summary>
    ''' Cup key that GetTippPlayer matches against fldYearID.
    ''' </summary>
    Public wkCurrCup As String = "WC2006"
    Public wkVersion As String
    Public wkFirstRun As Boolean = False

    Private MenuSound As SoundPlayer
    Public wkTippPlayer As String

    Public frmUpdate As frm_Update

    ''' <summary>
    ''' First two letters of the current culture name, upper-cased: "de-DE" gives "DE". It is
    ''' concatenated into the SQL so that only rows for that language are read.
    ''' </summary>
    Public LanguageID As String = System.Globalization.CultureInfo.CurrentCulture.ToString.Substring(0, 2).ToUpper()

    Public clsLang As New cls_LanguageText("mySoccer")

    Friend limgToolBar As ImageList

    Public barrRPN As Byte() = New Byte(63) {}
    Public scrMode As New ScreenMode()
    Public License As pocketWorks.dev.License

    Public Sub main()

        MenuSound = New SoundPlayer
        sAppPath = AppPath()
        clsDBase = New cls_Database
        ' A database that could not be created or opened has shown its error: the program ends.
        If clsDBase.conDatabase Is Nothing OrElse clsDBase.conDatabase.State <> ConnectionState.Open Then Exit Sub

        ' Ermitteln der derzeitigen Version

        Dim myCommand As SqlCeCommand
        Dim sql As String
        sql = "SELECT fldVersion FROM tblConfigs WHERE fldID = 0"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)

        ' ExecuteScalar returns the first column of the first row, so wkVersion keeps the version
        ' that was stored before this start.
        wkVersion = myCommand.ExecuteScalar().ToString
        If wkVersion = "1.0.0.0" Then
            swUpdateGameData = True
            sql = "UPDATE tblConfigs SET fldVersion = '" & GetVersion() & "' WHERE fldID = 0"
            myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
            myCommand.ExecuteNonQuery()
        Else
            swUpdateGameData = False
            sql = "UPDATE tblConfigs SET fldVersion = '" & GetVersion() & "' WHERE fldID = 0"
            myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
            myCommand.ExecuteNonQuery()
        End If

        wkTippPlayer = GetTippPlayer()

        ' Blocks until frmMain closes, and then main returns.
        Application.Run(frmMain)
    End Sub

    Public Function GetVersion() As String
        Dim Version As String = System.Reflection.Assembly.GetExecutingAssembly.FullName()
        Dim VersionNumber() As String = Version.Split(",")
        Return VersionNumber(1).Replace(" Version=", "")
    End Function

    Private Function AppPath() As String
        ' CodeBase is a file URI. Uri.LocalPath turns it into a file path, and GetDirectoryName
        ' keeps only its folder.
        Return Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)
    End Function

    ''' <summary>
    ''' Returns a new bitmap of the same size, filled with bgcolor, with bmp drawn over it. Pixels
    ''' that match the key colour are skipped, so bgcolor shows through them. The caller owns both
    ''' bitmaps.
    ''' </summary>
    Public Function FakeTransparency(ByRef bmp As Bitmap, ByVal bgcolor As Color) As Bitmap
        ' get bottom pixel
        Dim bmTrans As Bitmap = New Bitmap(bmp.Width, bmp.Height)
        Dim gr As Graphics = Graphics.FromImage(bmTrans)
        Dim r As Rectangle = New Rectangle(0, 0, bmp.Width, bmp.Height)

        Dim backBrush As SolidBrush = New SolidBrush(bgcolor)
        gr.FillRectangle(backBrush, r)

        Dim imageAttributes As ImageAttributes = New ImageAttributes()

        Dim bottomPixel As Color = bmp.GetPixel(1, 1)

        ' The low and high keys are equal, so only pixels of exactly the colour found at (1,1) are
        ' left out.
        imageAttributes.SetColorKey(bottomPixel, bottomPixel)

        Dim r2 As Rectangle = New Rectangle(0, 0, bmp.Width, bmp.Height)
        gr.DrawImage(bmp, r2, 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imageAttributes)
        imageAttributes.Dispose()
        backBrush.Dispose()
        gr.Dispose()

        Return bmTrans
    End Function


    ''' <summary>
    ''' Returns the tip player's name for wkCurrCup. When no row matches, ExecuteScalar gives
    ''' Nothing and the text "NOTIPPPLAYER" is returned. The query runs a second time to read the
    ''' value.
    ''' </summary>
    Public Function GetTippPlayer() As String

        Dim myCommand As SqlCeCommand
        Dim sql As String
        sql = "SELECT fldName FROM tblTippSettings WHERE fldYearID = @YearID"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
        myCommand.Parameters.Add(New SqlCeParameter("@YearID", wkCurrCup))

        If myCommand.ExecuteScalar() Is Nothing Then
            Return "NOTIPPPLAYER"
        Else
            Return myCommand.ExecuteScalar.ToString
        End If
    End Function

    ''' <summary>
    ''' Returns the team's name in LanguageID when tblTeams has one. Otherwise TeamID is read as a
    ''' placeholder: its first character chooses the winner, runner-up or loser label, and the rest
    ''' names a match or a group. ShortName switches to the short labels.
    ''' </summary>
    Public Function GetTeamName(ByVal TeamID As String, Optional ByVal ShortName As Boolean = False) As String
        Dim myCommand As SqlCeCommand
        Dim sql As String
        Dim TypeTag As String
        Dim NameTag As String
        sql = "SELECT fldTeamName FROM tblTeams WHERE fldTeamID = @TeamID AND fldLangID = '"
        sql = sql & LanguageID & "'"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
        myCommand.Parameters.Add(New SqlCeParameter("@TeamID", TeamID))

        If Not myCommand.ExecuteScalar() Is Nothing Then
            Return myCommand.ExecuteScalar().ToString
        Else
            TypeTag = TeamID.Substring(0, 1)
            NameTag = TeamID.Substring(1, TeamID.Length - 1)
            With clsLang
                Dim sReturn As String
                If TypeTag = "S" Then
                    sReturn = .getMessage("lbl_Winner") & " "
                ElseIf TypeTag = "Z" Then
                    sReturn = .getMessage("lbl_RunnerUp") & " "
                Else
                    sReturn = .getMessage("lbl_Looser") & " "
                End If

                Try
                    ' Whether the conversion fails decides the wording. "S12" gives the winner
                    ' label, the match label and "12". "ZA" cannot convert, so the catch adds the
                    ' group label and "A". "S0" converts to 0 and gets no suffix.
                    If CType(NameTag, Integer) <> 0 Then
                        If ShortName = False Then
                            sReturn = sReturn & .getMessage("lbl_Match") & " " & NameTag
                        Else
                            sReturn = sReturn & .getMessage("lbl_MatchShort") & " " & NameTag
                        End If
                    End If
                Catch ex As Exception
                    If ShortName = False Then
                        sReturn = sReturn & .getMessage("lbl_Group") & " " & NameTag
                    Else
                        sReturn = sReturn & .getMessage("lbl_GroupShort") & " " & NameTag
                    End If
                End Try

                Return sReturn
            End With
        End If

    End Function

    ''' <summary>
    ''' Builds a two-line caption for one game: both team names with their goals, then the stadium's
    ''' city and the kick-off time. The stadium is joined by name in the same language. The method
    ''' returns on the first row read. If no row matches, the reader is closed and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function GetRegisterCaption(ByVal CupID As Object, ByVal SCutTag As Object) As String

        Dim myCommand As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim sql As String
        sql = "SELECT * FROM tblGames INNER JOIN tblStadiums ON tblStadiums.fldName = tblGames.fldGameStadium AND tblStadiums.fldLangID = '"
        sql = sql & LanguageID & "' WHERE"
        sql = sql & " tblGames.fldYearID = @CupID AND tblGames.fldGameID = @GameID"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
        myCommand.Parameters.Add(New SqlCeParameter("@CupID", Convert.ToString(CupID)))
        myCommand.Parameters.Add(New SqlCeParameter("@GameID", CInt(SCutTag)))


        myReader = myCommand.ExecuteReader()
        While myReader.Read()

            Dim wkTeam1 As String
            Dim wkTeam2 As String
            Dim wkResult As String

            ' A stored goal value of -1 is shown as "-". Because Replace works on substrings,
            ' every "-1" in the text is replaced.
            wkTeam1 = GetTeamName(myReader("fldTeam1ID")) & " " & myReader("fldTeam1Goals").ToString.Replace("-1", "-")
            wkTeam2 = myReader("fldTeam2Goals").ToString.Replace("-1", "-") & " " & GetTeamName(myReader("fldTeam2ID"))

            ' Padding both halves to 22 characters keeps the " : " in the same column for names up
            ' to that length. Longer text is not cut.
            wkTeam1 = wkTeam1.PadLeft(22, " ")
            wkTeam2 = wkTeam2.PadRight(22, " ")

            wkResult = wkTeam1 & " : " & wkTeam2
            wkResult = wkResult & vbCrLf & myReader("fldCity") & " - "
            ' ToLocalTime treats the stored value as UTC, and "g" formats it as a short date and
            ' time in the current culture.
            wkResult = wkResult & Format(CType(myReader("fldGameDate"), Date).ToLocalTime(), "g")
            myReader.Close()
            Return wkResult
        End While
        myReader.Close()
    End Function


    ''' <summary>
    ''' Deletes the cup's rows from tblRegisters and tblShortCuts, then calls FillData with a file
    ''' in the application folder. For "WC2006" that file is "WC2006-Lok.Rcfg.bak".
    ''' </summary>
    Public Function ResetRegisters(ByVal CupID As String)


        Dim myCommand As SqlCeCommand
        Dim sql As String
        sql = "DELETE FROM tblRegisters WHERE fldCupID = @CupID"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
        myCommand.Parameters.Add(New SqlCeParameter("@CupID", CupID))
        myCommand.ExecuteNonQuery()

        sql = "DELETE FROM tblShortCuts WHERE fldCupID = @CupID"
        myCommand = New SqlCeCommand(sql, clsDBase.conDatabase)
        myCommand.Parameters.Add(New SqlCeParameter("@CupID", CupID))
        myCommand.ExecuteNonQuery()

        clsDBase.FillData(sAppPath & "\" & CupID & "-Lok.Rcfg.bak")

    End Function

    ''' <summary>
    ''' Loads Flags\&lt;TeamID&gt;.jpg from the application folder, or Flags\NONE.jpg when that file
    ''' does not exist. The caller owns the returned bitmap.
    ''' </summary>
    Public Function GetFlag(ByVal TeamID As String) As Bitmap
        If File.Exists(sAppPath & "\Flags\" & TeamID & ".jpg") Then
            Return New Bitmap(sAppPath & "\Flags\" & TeamID & ".jpg")
        Else
            Return New Bitmap((sAppPath & "\Flags\NONE.jpg").Replace("\", Path.DirectorySeparatorChar))
        End If
    End Function


    ''' <summary>
    ''' Uses the single SoundPlayer created in main, so it must not be called before main has run.
    ''' Values not in Soundtype play nothing.
    ''' </summary>
    Public Sub PlayMenuSound(ByVal type As Soundtype)
        Select Case type
            Case Soundtype.MenuPopUp
                MenuSound.SoundLocation = "\Windows\MenuPop.wav"
                MenuSound.Play()
            Case Soundtype.MenuSelect
                MenuSound.SoundLocation = "\Windows\hwandsw.wav"
                MenuSound.Play()
        End Select
    End Sub


    ''' <summary>
    ''' Returns only file names, without folders, for files in the application folder that match a
    ''' wildcard such as "*.bak". GetFiles builds the whole array before the loop, so an error
    ''' leaves the returned list empty.
    ''' </summary>
    Public Function fileSearch(ByVal Filter As String) As ArrayList
        Dim List As ArrayList
        Try
            List = New ArrayList
            Dim Dir As New DirectoryInfo(sAppPath)
            Dim Liste As FileInfo() = Dir.GetFiles(Filter)

            ' For an empty array GetUpperBound(0) is -1, so the loop body never runs.
            Dim indexGem As Integer = Liste.GetUpperBound(0)
            Dim counter As Integer

            For counter = 0 To indexGem
                List.Add(Liste(counter).Name)
            Next
        Catch ex As Exception

        End Try
        Return List
    End Function

    Private Function GetIcon(ByVal name As String) As Icon
        Dim a As Assembly = Assembly.GetExecutingAssembly
        ' Reads the embedded resource "<assembly name>.<name>.ico", for example "<assembly
        ' name>.undo.ico".
        Dim str As Stream = a.GetManifestResourceStream(a.GetName.Name & "." & name & ".ico")
        Return New Icon(str)
    End Function

    ''' <summary>
    ''' Each call replaces the toolbar's ImageList and all of its buttons. The choice type gives one
    ''' undo button. The dialog type gives two buttons: the first shows image 1 (nav_left_red) and
    ''' the second shows image 0 (check).
    ''' </summary>
    Public Function MakeToolbar(ByRef refToolBar As ToolBar, ByVal tbarType As tbarType)

        Select Case tbarType
            Case tbarType.choice

                limgToolBar = New ImageList
                limgToolBar.Images.Add(GetIcon("undo"))
                refToolBar.ImageList = limgToolBar

                refToolBar.Buttons.Clear()
                ' Assigning the new button to the WithEvents field moves any Handles-declared
                ' handlers for tbrb1 onto this button.
                tbrb1 = New ToolBarButton()
                refToolBar.Buttons.Add(tbrb1)
                refToolBar.Buttons(0).ImageIndex = 0
                refToolBar.Buttons(0).Visible = True

            Case tbarType.dialog

                limgToolBar = New ImageList
                limgToolBar.Images.Add(GetIcon("check"))
                limgToolBar.Images.Add(GetIcon("nav_left_red"))
                refToolBar.ImageList = limgToolBar

                refToolBar.Buttons.Clear()
                tbrb1 = New ToolBarButton()
                refToolBar.Buttons.Add(tbrb1)
                tbrb2 = New ToolBarButton()
                refToolBar.Buttons.Add(tbrb2)
                refToolBar.Buttons(0).ImageIndex = 1
                refToolBar.Buttons(1).ImageIndex = 0

        End Select
    End Function

    Friend WithEvents tbrb1 As ToolBarButton
    Friend WithEvents tbrb2 As ToolBarButton
    Friend WithEvents tbrb3 As ToolBarButton
    Friend WithEvents tbrb4 As ToolBarButton

End Module
