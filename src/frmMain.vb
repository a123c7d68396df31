' Main menu form that sends the user to the exam, training, plates, statistics, user,
' configuration and about screens. Each handler shows its target form and sets the shared state
' that form reads. The exam handler resets the pack counters before it fetches the first question,
' and training clears NeedQuestionPack and calls LoadNextQuestion instead. The statistics handler
' reads two summary rows from Stats.sdf for the current user and question file and fills frmStats
' before showing it. Resize lays out the seven buttons as an evenly spaced, centred column.
Imports System.Data.SqlServerCe
Public Class frmMain

    Private Sub btnPrüfung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrüfung.Click
        ''''''''''''''''''''''''
        'Shows the question form and loads a QuestionPackage
        ''''''''''''''''''''''''
        frmFahrschule.Show()
        frmFahrschule.pcbPic.Focus()
        ''''''''''''''''''''''''
        'Sets Questionpack to 1
        'Set wrongplaces and mistakepoints to 0
        ''''''''''''''''''''''''
        NeedQuestionPack = True
        ' The pack counters are reset before GetValidQuestionPackQuestion runs, so a new pack
        ' starts at the first data set with zero wrong questions and zero mistake points.
        CurrentQuestionDataSet = 1
        QuestionPackWrongQuestions = 0
        QuestionPackMistakePoints = 0
        ''''''''''''''''''''''''
        'Get First Question
        ''''''''''''''''''''''''
        GetValidQuestionPackQuestion()
    End Sub

    Private Sub btnUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUser.Click
        frmUsers.Show()
    End Sub

    Private Sub btnTraining_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraining.Click
        ''''''''''''''''''''''''
        'Shows the question form and sets it to "training"
        ''''''''''''''''''''''''
        frmFahrschule.Show()
        frmFahrschule.pcbPic.Focus()
        ' Only the mode flag changes here; the pack counters keep whatever values a previous exam
        ' left.
        NeedQuestionPack = False
        ''''''''''''''''''''''''
        'Get First Question
        ''''''''''''''''''''''''
        LoadNextQuestion()
    End Sub

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        ''''''''''''''''''''''''
        'Loads the QuestionPack config and Shows the Config
        ''''''''''''''''''''''''
        LoadSQLQuestionPackConfig()
        ' The pack config is loaded before Show, so it has already been read from the database
        ' when the form opens.
        frmConfig.Show()
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ''''''''''''''''''''''''
        'Shows the about and sets the text
        ''''''''''''''''''''''''
        frmAbout.Show()
        ' The typing position, line count and first range are reset and AboutText is refilled from
        ' AboutTextComplete before tmrTyping is enabled. The timer therefore starts from this
        ' fresh state on every click.
        frmAbout.CurrentAboutPosition = 1
        frmAbout.CurrentAboutLineCount = 0
        frmAbout.CurrentRange(0) = 1

        AboutText = AboutTextComplete

        frmAbout.tmrTyping.Enabled = True
    End Sub

    Private Sub btnPlates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlates.Click
        frmPlates.Show()
    End Sub

    Private Sub btnStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStats.Click
        ''''''''''''''''''''''
        'Loads the last UserStats so that during the actual showing no connection lag happens,which could slow the proc down
        ''''''''''''''''''''''

        '''''''''''''''''''''''''
        'Opens the Connection to the SDF file and Loads the Data
        '''''''''''''''''''''''''
        Dim StatsDatabaseFileName As String = AppDir & "\Stats.sdf"
        Dim SQLConnection As SqlCeConnection = Nothing
        ' The statistics database is expected in the application directory given by AppDir.
        SQLConnection = New SqlCeConnection("Data Source=" & StatsDatabaseFileName)
        SQLConnection.Open()
        '''''''''''''
        'Loads the Querry
        '''''''''''''
        Dim StringSQLQuerry As String = "SELECT StatsRight, StatsWrong, StatsRatio, StatsGesamt, CurrentDate FROM Stats WHERE QuestionCat = 'GlobalStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"
        Dim sqlcCommand As New SqlCeCommand(StringSQLQuerry, SQLConnection)
        ' A Nothing file name is sent as an empty string, so it only matches rows stored with an
        ' empty QuestionFile.
        sqlcCommand.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, String.Empty))
        sqlcCommand.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        Dim sqlcmReader As SqlCeDataReader = sqlcCommand.ExecuteReader()
        '''''''''''''
        'Loads the Reader data
        '''''''''''''
        Dim HasStats As Boolean = sqlcmReader.Read()
        '''''''''''''
        'Loads the Querry for the Questionpacks
        '''''''''''''
        Dim StringSQLQuerry2 As String = "SELECT StatsRight, StatsWrong, StatsRatio, StatsGesamt, CurrentDate FROM Stats WHERE QuestionCat = 'QuestionPackStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"
        Dim sqlcCommand2 As New SqlCeCommand(StringSQLQuerry2, SQLConnection)
        sqlcCommand2.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, String.Empty))
        sqlcCommand2.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        ' This second reader is opened while the first is still open on the same connection. Both
        ' must stay unread past their current row until their columns are taken in the text below.
        Dim sqlcmReader2 As SqlCeDataReader = sqlcCommand2.ExecuteReader()
        ' HasStats is true only when both the global row and the pack row exist. If either is
        ' missing, the zero summary is shown even when the other row has data.
        HasStats = sqlcmReader2.Read() And HasStats
        '''''''''''''
        'Writes the Data to the Stats Object
        '''''''''''''
        If HasStats Then
            ' Only the first matching row of each reader is used; any further rows for the same
            ' user and file are ignored.
            frmStats.txtStatsUserFile.Text = "File: " & Config.QuestionFileName & vbNewLine & "User: " & Config.CurrentUser & vbNewLine & "" & vbNewLine & "Questions taken: " & sqlcmReader.Item("StatsGesamt") & vbNewLine & "Questions right: " & sqlcmReader.Item("StatsRight") & vbNewLine & "Questions wrong: " & sqlcmReader.Item("StatsWrong") & vbNewLine & "Questions percentage right: " & sqlcmReader.Item("StatsRatio") & "%" & vbNewLine & "Last Question taken at: " & sqlcmReader.Item("CurrentDate") & vbNewLine & "" & vbNewLine & "Questionpacks taken: " & sqlcmReader2.Item("StatsGesamt") & vbNewLine & "Questionpacks right: " & sqlcmReader2.Item("StatsRight") & vbNewLine & "Questionpacks wrong: " & sqlcmReader2.Item("StatsWrong") & vbNewLine & "Questionpacks percentage right: " & sqlcmReader2.Item("StatsRatio") & "%" & vbNewLine & "Last QuestionPack taken at: " & sqlcmReader2.Item("CurrentDate")
        Else
            ' Without its statistics rows the user has taken nothing in this file yet.
            frmStats.txtStatsUserFile.Text = "File: " & Config.QuestionFileName & vbNewLine & "User: " & Config.CurrentUser & vbNewLine & "" & vbNewLine & "Questions taken: 0" & vbNewLine & "" & vbNewLine & "Questionpacks taken: 0"
        End If
        '''''''''''''
        'Closes the Connection to the Database
        '''''''''''''
        SQLConnection.Close()
        '''''''''''''
        'Shows frmStats
        '''''''''''''
        frmStats.Show()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '''''''''''''''''''''
        'Sets the size of the main menu buttons
        '''''''''''''''''''''
        Dim ButtonHeight As Integer = Int((Me.ClientSize.Height - (Me.ClientSize.Height / 8)) / 7)
        Dim ButtonWidth As Integer = Int(Me.ClientSize.Width - (Me.ClientSize.Width / 20))
        Dim ButtonSpacing As Integer = Int((Me.ClientSize.Height - (ButtonHeight * 7)) / 8)

        btnPrüfung.Height = ButtonHeight
        btnTraining.Height = ButtonHeight
        btnPlates.Height = ButtonHeight
        btnStats.Height = ButtonHeight
        btnUser.Height = ButtonHeight
        btnConfig.Height = ButtonHeight
        btnAbout.Height = ButtonHeight

        btnPrüfung.Width = ButtonWidth
        btnTraining.Width = ButtonWidth
        btnPlates.Width = ButtonWidth
        btnStats.Width = ButtonWidth
        btnUser.Width = ButtonWidth
        btnConfig.Width = ButtonWidth
        btnAbout.Width = ButtonWidth

        '''''''''''''''''''''
        'Seting Spacings of Buttons
        '''''''''''''''''''''
        btnPrüfung.Top = ButtonSpacing
        ' Button n sits at ButtonSpacing * n + ButtonHeight * (n - 1). With the numbers above,
        ' btnAbout starts at 12 * 7 + 100 * 6 = 684 and ends at 784, and truncation leaves 16
        ' pixels below it.
        btnTraining.Top = ButtonSpacing * 2 + ButtonHeight
        btnPlates.Top = ButtonSpacing * 3 + ButtonHeight * 2
        btnStats.Top = ButtonSpacing * 4 + ButtonHeight * 3
        btnUser.Top = ButtonSpacing * 5 + ButtonHeight * 4
        btnConfig.Top = ButtonSpacing * 6 + ButtonHeight * 5
        btnAbout.Top = ButtonSpacing * 7 + ButtonHeight * 6

        ' The leftover width is split evenly on both sides, e.g. (400 - 380) / 2 = 10. A
        ' half-pixel quotient is rounded when it is assigned to the Integer Left property.
        btnPrüfung.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnTraining.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnPlates.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnStats.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnUser.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnConfig.Left = (Me.ClientSize.Width - ButtonWidth) / 2
        btnAbout.Left = (Me.ClientSize.Width - ButtonWidth) / 2
    End Sub
End Class
