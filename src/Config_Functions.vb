' Loads and saves the program's settings from three stores: the two-line text file config.cfg, the
' per-user Stats.sdf database, and the selected question catalogue, an .sdf file under Catalogs.
' LoadConfig reads them in a fixed chain: the text file gives the user name, that user's row in
' Stats.sdf gives the class and catalogue file name, and only then can the catalogue be opened.
' Shared state lives in the Config object, module-level values such as QuestionPack, and form
' controls, notably frmSplash's progress bar, which each SQL loader resets and drives. Form
' choices reach Config through ConfigToConfigVar, and SaveConfig writes the text file and the user
' row back.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text
Module Config_Functions
#Region "Load/Save Functions"
    ''' <summary>
    ''' Lists the catalogue files as bare names with no path, which is the form LoadSQLUserConfig
    ''' later appends to the Catalogs folder; a missing Catalogs folder makes GetFiles throw.
    ''' </summary>
    Sub LoadDatabaseNames()
        Dim DirInfo As New DirectoryInfo(AppDir + "\Catalogs")
        Dim fileInfo As FileInfo() = DirInfo.GetFiles("*.sdf")
        Dim eFile As FileInfo

        '' Reset list
        frmConfig.cmbUserDatabase.Items.Clear()

        '' Different Database files.
        For Each eFile In fileInfo
            frmConfig.cmbUserDatabase.Items.Add(eFile.Name)
        Next
        ' Setting Text after filling the list shows the stored catalogue name even when no file of
        ' that name was found.
        frmConfig.cmbUserDatabase.Text = Config.QuestionFileName
        frmConfig.chkUserShowStartup.Checked = Config.UsersScreenStartUp
    End Sub

    Sub LoadTXTConfig()
        ' The first line is the user name; an empty file leaves CurrentUser as Nothing, which the
        ' SQL loaders turn into an empty string.
        Dim ConfigFile As New StreamReader(AppDir + "\config.cfg", System.Text.Encoding.Default)
        Config.CurrentUser = ConfigFile.ReadLine

        '' --- Startup Screen
        ' Any other value, including Nothing from a missing second line, selects the main screen.
        If ConfigFile.ReadLine = "showUsers" Then
            Config.UsersScreenStartUp = True
        Else
            Config.UsersScreenStartUp = False
        End If

        '' --- Close
        ConfigFile.Close()
    End Sub
    ''' <summary>
    ''' Writes the same two-line layout LoadTXTConfig reads: user name, then "showUsers" or
    ''' "showMainScreen"; FileMode.Create truncates any existing file first.
    ''' </summary>
    Sub SaveTXTConfig()
        '' --- Open files
        Dim ConfigFile As New FileStream(AppDir + "\config.cfg", FileMode.Create, FileAccess.ReadWrite)
        Dim ConfigFileW As New StreamWriter(ConfigFile)

        '' --- Current User.
        ConfigFileW.WriteLine(Config.CurrentUser)

        '' --- Startup Screen
        If Config.UsersScreenStartUp = True Then
            ConfigFileW.WriteLine("showUsers")
        Else
            ConfigFileW.WriteLine("showMainScreen")
        End If

        '' --- Close
        ConfigFileW.Close()
        ConfigFile.Close()
    End Sub

    ''' <summary>
    ''' LoadSQLUserConfig uses this value as the upper bound of its per-question statistics rows, so
    ''' a highest ID of 120 gives rows for IDs 1 to 120.
    ''' </summary>
    Sub SQLQuestionMaxDataSet()
        Dim conn As SqlCeConnection = Nothing
        Dim cmd As SqlCeCommand
        Dim strSql As String

        Dim fileName As String = AppDir & "\Catalogs\" & Config.QuestionFileName
        conn = New SqlCeConnection("Data Source=" & fileName & ";")
        strSql = "SELECT ID FROM Questions ORDER BY ID DESC"

        cmd = New SqlCeCommand(strSql, conn)
        conn.Open()
        ' The query sorts IDs in descending order, so ExecuteScalar returns the highest ID, not
        ' the row count. An empty Questions table makes ExecuteScalar return Nothing, which gives 0.
        Config.MaxDataSet = cmd.ExecuteScalar
        conn.Close()
    End Sub

    ''' <summary>
    ''' Reads the catalogue's Config key/value rows into module variables and CurrentDatabase, then
    ''' its QuestionMixture rows into QuestionPack; needs Config.QuestionFileName set by
    ''' LoadSQLUserConfig first.
    ''' </summary>
    Sub LoadSQLQuestionPackConfig()
        Dim iCount As Integer
        Dim conn As SqlCeConnection = Nothing
        Dim r As SqlCeDataReader
        Dim cmd As SqlCeCommand
        Dim strSql As String

        Dim fileName As String = AppDir & "\Catalogs\" & Config.QuestionFileName

        conn = New SqlCeConnection("Data Source=" & fileName & ";")

        conn.Open()
        strSql = "SELECT COUNT(*) FROM Config"
        cmd = New SqlCeCommand(strSql, conn)
        iCount = cmd.ExecuteScalar
        strSql = "SELECT COUNT(*) FROM QuestionMixture"
        cmd = New SqlCeCommand(strSql, conn)
        iCount = cmd.ExecuteScalar + iCount
        ' The bar counts both tables together, e.g. 7 Config rows and 30 mixture rows give a
        ' maximum of 37, one step per row read.
        frmSplash.pgbPart.Maximum = iCount
        frmSplash.pgbPart.Value = 0


        strSql = "SELECT * FROM Config"
        cmd = New SqlCeCommand(strSql, conn)
        r = cmd.ExecuteReader()
        ' Starts empty, so that no information of the last catalogue stays for this one.
        CurrentDatabase = New MyDatabase()

        While r.Read
            '' Define Config - Select ConfigName
            Dim ConfigName As Object = r("ConfigName")

            ' Rows with an unknown ConfigName match no case and are ignored, but still advance the
            ' progress bar below.
            Select Case ConfigName
                Case "Classes"
                    ' An Option of "A;B;C" gives three classes; an empty Option gives one empty
                    ' entry.
                    ClassList = Split(r("Option"), ";")

                    '' -- User Config Form
                    frmConfig.cmbUserClass.Items.Clear()
                    For Each eList As String In ClassList
                        frmConfig.cmbUserClass.Items.Add(eList)
                    Next
                    ' Set after the items so the user's stored class shows even if the catalogue
                    ' does not list it.
                    frmConfig.cmbUserClass.Text = Config.UserClass
                Case "CreatorName"
                    CurrentDatabase.CreatorName = r("Option")
                Case "CreatorAbout"
                    CurrentDatabase.CreatorAbout = r("Option")
                Case "QuestionsName"
                    CurrentDatabase.QuestionsName = r("Option")
                Case "QuestionsInformation"
                    CurrentDatabase.QuestionsInformation = r("Option")
                Case "PassedRule"
                    QuestionPackPassedRules = Split(r("Option"), ";")
                Case "QuestionMixtureCount"
                    QuestionPackCount = r("Option")
            End Select
            frmSplash.pgbPart.Value += 1
        End While
        ' Builds the description shown on the config form: name, information, then creator name
        ' and about text.
        frmConfig.txtUserDatabaseInfo.Text = vbNullString & CurrentDatabase.QuestionsName & vbNewLine & "Information: " & CurrentDatabase.QuestionsInformation & vbNewLine & vbNewLine & "Creator: " & CurrentDatabase.CreatorName & vbNewLine & CurrentDatabase.CreatorAbout

        strSql = "SELECT * FROM QuestionMixture ORDER BY QuestionNumber ASC"
        cmd = New SqlCeCommand(strSql, conn)
        r = cmd.ExecuteReader()

        While r.Read
            ' QuestionNumber is used directly as the array index, so QuestionPack must be large
            ' enough for the highest number; a repeated number overwrites the earlier entry.
            QuestionPack(r("QuestionNumber")).QuestionID = r("QuestionID")
            ' ToString turns a NULL picture into an empty string.
            QuestionPack(r("QuestionNumber")).Picture = r("Picture").ToString
            frmSplash.pgbPart.Value += 1
        End While

        cmd.Dispose()
        conn.Close()
        ' Filling the bar at the end covers any difference between the counted and the read rows.
        frmSplash.pgbPart.Value = frmSplash.pgbPart.Maximum
    End Sub
    

    ''' <summary>
    ''' Fills the user list from Stats.sdf; On Error Resume Next makes every failing step be
    ''' skipped, so the list may stay empty instead of an error being raised.
    ''' </summary>
    Sub LoadUserNames()
        On Error Resume Next
        ' The placeholder is painted by DoEvents and removed again before the query runs.
        frmUsers.lstUsers.Items.Add("Loading...")
        Application.DoEvents()
        frmUsers.lstUsers.Items.Clear()

        Dim conn As SqlCeConnection = Nothing
        Dim r As SqlCeDataReader
        Dim cmd As SqlCeCommand
        Dim strSql As String

        Dim fileName As String = AppDir & "\Stats.sdf"
        conn = New SqlCeConnection("Data Source=" & fileName & ";")
        conn.Open()

        strSql = "SELECT Username FROM Users"
        cmd = New SqlCeCommand(strSql, conn)
        r = cmd.ExecuteReader()

        ' Without a reader, as when Stats.sdf could not be opened, the loop ends at once.
        While r IsNot Nothing AndAlso r.Read
            frmUsers.lstUsers.Items.Add(r("Username").ToString)
        End While

        '' Reselect the innitalized user.
        frmUsers.lstUsers.SelectedItem = Config.CurrentUser
        ' With no matching name SelectedItem stays Nothing, and Nothing compares equal to "" in
        ' VB, so the first user is selected instead.
        If frmUsers.lstUsers.SelectedItem = "" Then
            frmUsers.lstUsers.SelectedIndex = 0
        End If

        '' User Button Text
        frmMain.btnUser.Text = "User - " & Config.CurrentUser

        conn.Close()
    End Sub

    ''' <summary>
    ''' Reads the current user's row, then makes sure Stats.sdf holds statistics rows for that user
    ''' and catalogue, creating zeroed ones when none exist.
    ''' </summary>
    Sub LoadSQLUserConfig()

        frmSplash.pgbPart.Maximum = 2
        frmSplash.pgbPart.Value = 0

        Dim conn As SqlCeConnection = Nothing
        Dim r As SqlCeDataReader
        Dim cmd As SqlCeCommand
        Dim strSql As String

        Dim fileName As String = AppDir & "\Stats.sdf"
        conn = New SqlCeConnection("Data Source=" & fileName & ";")
        conn.Open()

        strSql = "SELECT * FROM Users WHERE Username = @Username"
        cmd = New SqlCeCommand(strSql, conn)
        cmd.Parameters.AddWithValue("@Username", If(Config.CurrentUser, ""))
        r = cmd.ExecuteReader()

        ' Only the first matching row is used; with no match CurrentUserID, UserClass and
        ' QuestionFileName keep their earlier values.
        While r.Read
            Config.CurrentUserID = CInt(r("ID").ToString)
            Config.UserClass = r("UserClass").ToString
            Config.QuestionFileName = r("CurrentQuestionFile").ToString
            Exit While
        End While

        ' Must run after the user row is read, since it opens the catalogue named there.
        SQLQuestionMaxDataSet()

        frmSplash.pgbPart.Value += 1

        '' Create a new user, if current_user does not exist the stat-database.
        strSql = "SELECT * FROM Stats WHERE UserID= '" & Config.CurrentUserID & "' AND QuestionFile = @QuestionFile"
        cmd = New SqlCeCommand(strSql, conn)
        cmd.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
        ' ExecuteScalar returns Nothing when the user has no row for this catalogue, and
        ' Len(Nothing) is 0, so the rows are created only on the first load of each user and
        ' catalogue pair.
        If Len(cmd.ExecuteScalar) = 0 Then
            '' Read how many datasets are in the question-database
            Dim fileNameQ As String
            Dim connQ As SqlCeConnection = Nothing

            fileNameQ = AppDir & "\Catalogs\" & Config.QuestionFileName
            connQ = New SqlCeConnection("Data Source=" & fileNameQ & ";")
            connQ.Open()

            strSql = "SELECT ID FROM Questions ORDER BY ID DESC"
            cmd = New SqlCeCommand(strSql, connQ)
            Config.MaxDataSet = cmd.ExecuteScalar

            connQ.Close()

            frmSplash.lblSplash.Text = "Create Empty Statistics (" & Config.CurrentUser & ";" & Config.QuestionFileName & ")"
            ' One step per question plus one, e.g. 120 questions give a maximum of 121.
            frmSplash.pgbPart.Maximum = Config.MaxDataSet + 1

            Application.DoEvents()

            Dim SQLInsertText(2) As String
            ' The statement is split around the question ID; for user 5 and i = 3 the joined text
            ' gives VALUES ('5', '3', @QuestionFile, '0', ...).
            SQLInsertText(1) = "INSERT INTO Stats (UserID, QuestionID, QuestionFile, StatsRight, StatsWrong, StatsGesamt, StatsRatio, CurrentDate) VALUES ('" & Config.CurrentUserID & "', '"
            SQLInsertText(2) = "', @QuestionFile, '0', '0', '0', '0', '0')"

            '' Write 0 to every Statistic for the current selected User
            For i As Integer = 1 To Config.MaxDataSet
                strSql = SQLInsertText(1) & i & SQLInsertText(2)
                cmd = New SqlCeCommand(strSql, conn)
                cmd.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                frmSplash.pgbPart.Value += 1
            Next

            '' Write GlobalStats to the statistic-database
            strSql = "INSERT INTO Stats (UserID, QuestionID, QuestionCat, QuestionFile, StatsRight, StatsWrong, StatsGesamt, StatsRatio, CurrentDate) VALUES ('" & Config.CurrentUserID & "', '0' ,'GlobalStats', @QuestionFile, '0', '0', '0', '0', '0')"
            cmd = New SqlCeCommand(strSql, conn)
            cmd.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
            cmd.ExecuteNonQuery()

            '' Write QuestionPackStats to the statistic-database
            strSql = "INSERT INTO Stats (UserID, QuestionID, QuestionCat, QuestionFile, StatsRight, StatsWrong, StatsGesamt, StatsRatio, CurrentDate) VALUES ('" & Config.CurrentUserID & "', '0' ,'QuestionPackStats', @QuestionFile, '0', '0', '0', '0', '0')"
            cmd = New SqlCeCommand(strSql, conn)
            cmd.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
            cmd.ExecuteNonQuery()
        End If

        frmSplash.lblSplash.Text = "Loading Config..."
        Application.DoEvents()

        ' Only the last command created is disposed here.
        cmd.Dispose()
        r.Dispose()
        conn.Close()

        frmSplash.pgbPart.Value = frmSplash.pgbPart.Maximum
    End Sub

#End Region

#Region "Save Functions"
    Sub SaveSQLConfig()
    End Sub
    ''' <summary>
    ''' Updates the row matched by user name; if no such user exists, no row changes and no error is
    ''' raised. Nothing values are stored as empty strings.
    ''' </summary>
    Sub SaveSQLUserConfig()
        Dim conn As SqlCeConnection = Nothing
        Dim cmd As SqlCeCommand
        Dim fileName As String = AppDir & "\Stats.sdf"
        conn = New SqlCeConnection("Data Source=" & fileName)
        Dim strSql As String = "UPDATE Users SET UserClass = @UserClass, CurrentQuestionFile = @QuestionFile WHERE Username = @Username"
        cmd = New SqlCeCommand(strSql, conn)
        cmd.Parameters.AddWithValue("@UserClass", If(Config.UserClass, ""))
        cmd.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
        cmd.Parameters.AddWithValue("@Username", If(Config.CurrentUser, ""))
        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    Sub SaveSQLQuestionPackConfig()
    End Sub
#End Region

#Region "Main Functions"
    ''' <summary>
    ''' The order matters: each step reads Config values set by the one before it.
    ''' </summary>
    Sub LoadConfig()
        LoadTXTConfig()
        LoadSQLUserConfig()
        LoadSQLQuestionPackConfig()
        LoadDatabaseNames()
    End Sub
    Sub SaveConfig()
        SaveTXTConfig()
        SaveSQLUserConfig()
        SaveSQLQuestionPackConfig()
    End Sub

    ''' <summary>
    ''' Copies the config form's choices into Config; SaveConfig only persists form changes made
    ''' through this call.
    ''' </summary>
    Sub ConfigToConfigVar()
        '' -- Questions
        Config.QuestionFileName = frmConfig.cmbUserDatabase.Text

        '' Class
        Config.UserClass = frmConfig.cmbUserClass.Text


        '' -- Usem in configform
        Config.UsersScreenStartUp = frmConfig.chkUserShowStartup.Checked
    End Sub


    ''' <summary>
    ''' Only the text "yes" gives True; any other value, including Nothing, gives False.
    ''' </summary>
    Function YesNoToBoolean(ByVal YesNo As String) As Boolean
        If YesNo = "yes" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Inverse of YesNoToBoolean: True becomes "yes", False becomes "no".
    ''' </summary>
    Function BooleanToYesNo(ByVal YesNo As Boolean) As String
        If YesNo = True Then
            Return "yes"
        Else
            Return "no"
        End If
    End Function
#End Region
End Module
