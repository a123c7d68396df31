' Runs one question screen. Clicking an answer ticks or unticks it in TicketAnswers, and the OK
' menu either checks the ticked answers or moves to the next question. At the end of a question
' pack, OK records the pack's pass or fail for the current user in Stats.sdf, a SQL Server Compact
' file. lblCheck's colour acts as the mode flag: black means the answers are still unchecked.
' Closing or exiting only hides the form and shows frmMain, so the same instance is reused.
Imports System.Data.SqlServerCe

Public Class frmFahrschule

    Private Sub frmFahrschule_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close keeps this form instance alive to be shown again, and control
        ' returns to frmMain instead.
        frmMain.Show()
        Me.Visible = False
        e.Cancel = True

    End Sub


    Private Sub Fahrschule_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If

    End Sub

    Private Sub pcbPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbPic.Click
        ' Clicking the picture shows or hides the question text.
        lblQuestion.Visible = Not lblQuestion.Visible

    End Sub

    Private Sub MenuOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOK.Click
        ' Black, non-empty check text means the answers are still unchecked. Checking runs only if
        ' at least one answer is ticked, so with none ticked OK does nothing. Any other state
        ' moves on to a new question.
        If lblCheck.ForeColor = Color.Black And lblCheck.Text <> "" Then
            If TicketAnswers(1) = True Or TicketAnswers(2) = True Or TicketAnswers(3) = True Then
                CheckAnswers()
            End If
        Else
            If NeedQuestionPack = False Then
                LoadNextQuestion()
            Else
                ' While the counter has not passed QuestionPackCount, another pack question is
                ' fetched. Otherwise the pack is over and its result is saved.
                If CurrentQuestionDataSet <= QuestionPackCount Then
                    GetValidQuestionPackQuestion()
                Else


                    Dim StatsRight As Integer
                    Dim DatumWaehrend As String
                    Dim StatsGesamt As Integer
                    Dim StatsConn As SqlCeConnection = Nothing
                    Dim PackStatsReader As SqlCeDataReader
                    Dim ComAddStat As SqlCeCommand
                    Dim strSql As String
                    Dim StatsWrong As Integer
                    Dim StatsRatio As Integer

                    Dim StatsDatabaseFileName As String = AppDir & "\Stats.sdf"
                    StatsConn = New SqlCeConnection("Data Source=" & StatsDatabaseFileName)
                    StatsConn.Open()

                    ' Reads the current totals for this pack file and user. Read is called once,
                    ' so the counts below come from the first matching row.
                    strSql = "SELECT StatsRight, StatsGesamt FROM Stats WHERE QuestionCat = 'QuestionPackStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"

                    ComAddStat = New SqlCeCommand(strSql, StatsConn)
                    ' A Nothing file name is sent as an empty string, so the parameter still gets
                    ' a value.
                    ComAddStat.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
                    ComAddStat.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
                    PackStatsReader = ComAddStat.ExecuteReader()
                    PackStatsReader.Read()


                    If CheckQuestionPackPassed() = True Then

                        MsgBox("You got it!" & vbNewLine & "Wrong Questions: " & QuestionPackWrongQuestions & vbNewLine & "Mistake Points: " & QuestionPackMistakePoints & vbNewLine, , "Passed!")
                        ' A pass adds one to both the right and total counts.
                        StatsRight = PackStatsReader("StatsRight") + 1
                        StatsGesamt = PackStatsReader("StatsGesamt") + 1
                    Else

                        MsgBox("Ohh dear! Try again!" & vbNewLine & "Wrong Questions: " & QuestionPackWrongQuestions & vbNewLine & "Mistake Points: " & QuestionPackMistakePoints & vbNewLine, , "Not passed!")
                        ' A fail keeps the right count and adds one only to the total.
                        StatsRight = PackStatsReader("StatsRight")
                        StatsGesamt = PackStatsReader("StatsGesamt") + 1
                    End If
                    StatsWrong = StatsGesamt - StatsRight
                    ' Int truncates the percentage. For example, 2 right of 3 gives 66.67, which
                    ' is stored as 66.
                    StatsRatio = Int((StatsRight / StatsGesamt) * 100)
                    ' The date is stored as eight-digit year-month-day text.
                    DatumWaehrend = Date.Today.ToString("yyyyMMdd")
                    ' Writes the new counts back to the same row that was read, matched by the
                    ' same category, file and user.
                    strSql = "UPDATE Stats SET StatsRight = '" & StatsRight & "', StatsWrong = '" & StatsWrong & "', StatsGesamt = '" & StatsGesamt & "', StatsRatio = '" & StatsRatio & "', CurrentDate = '" & DatumWaehrend & "' WHERE QuestionCat = 'QuestionPackStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"
                    ComAddStat = New SqlCeCommand(strSql, StatsConn)
                    ComAddStat.Parameters.AddWithValue("@QuestionFile", If(Config.QuestionFileName, ""))
                    ComAddStat.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
                    ComAddStat.ExecuteNonQuery()
                    StatsConn.Close()
                    ' After the result is saved, control goes back to frmMain.
                    frmMain.Show()
                    Me.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on an answer ticks or unticks it, only while answers are unchecked. The focus then
    ''' moves to the picture, away from the answer's text.
    ''' </summary>
    Private Sub txtAnswer1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer1.Click
        If lblCheck.ForeColor = Color.Black Then
            TicketAnswers(1) = Not TicketAnswers(1)
            ColorAnswerLabels()
        End If
        pcbPic.Focus()
    End Sub

    Private Sub txtAnswer2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer2.Click
        ' Same toggle as answer 1, applied to the second answer.
        If lblCheck.ForeColor = Color.Black Then
            TicketAnswers(2) = Not TicketAnswers(2)
            ColorAnswerLabels()
        End If
        pcbPic.Focus()
    End Sub

    Private Sub txtAnswer3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnswer3.Click
        ' Same toggle as answer 1, applied to the third answer.
        If lblCheck.ForeColor = Color.Black Then
            TicketAnswers(3) = Not TicketAnswers(3)
            ColorAnswerLabels()
        End If
        pcbPic.Focus()
    End Sub

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        ' Exiting behaves like closing: the form is hidden, not disposed.
        frmMain.Show()
        Me.Visible = False
    End Sub

    Private Sub MenuQuestionInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuQuestionInfo.Click
        ' Lists the fields of the current question for inspection.
        MsgBox( _
             "ID:" & CurrentQuestion.ID & ControlChars.CrLf & _
             "RightCode:" & CurrentQuestion.AnswerByte & ControlChars.CrLf & _
             "Punkte:" & CurrentQuestion.MistakePoints & ControlChars.CrLf & _
             "Num:" & CurrentQuestion.QuestionID & ControlChars.CrLf & _
             "Typ:" & CurrentQuestion.QuestionType & ControlChars.CrLf & _
             "Annex:" & CurrentQuestion.Annex & ControlChars.CrLf & _
             "Kat:" & CurrentQuestion.Category & ControlChars.CrLf & _
             "Thema:" & CurrentQuestion.Topic, MsgBoxStyle.OkOnly, "Question Info")

    End Sub

    Private Sub MenuDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDebug.Click
        ' Shows or hides the debug text box.
        txtDebug.Visible = Not txtDebug.Visible

    End Sub

    Private Sub MenuLoadQuestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLoadQuestion.Click

        Dim strWhichQuestion As String

        ' The default ID is 1. Cancelling the input box returns an empty string, so nothing is
        ' loaded. Any other text is passed as typed.
        strWhichQuestion = InputBox("1 - 1467", "QuestionToGUI by ID", 1)
        If strWhichQuestion <> "" Then
            QuestionToGUI(strWhichQuestion)
        End If

    End Sub

    Private Sub frmFahrschule_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The picture takes the frame height less about 7.83 percent of it. For example, a frame
        ' 166 high gives 166 - 13 = 153.
        pcbPic.Height = fraPic.Height - (0.0783132530120482 * fraPic.Height)
        ' Width keeps a 240:153 aspect ratio, so a height of 153 gives a width of 240.
        pcbPic.Width = (pcbPic.Height * 240) / 153
        ' Centres the picture horizontally in the client area.
        pcbPic.Left = (Me.ClientSize.Width / 2) - (pcbPic.Width / 2)
        ' The answer boxes are stretched to the full client width.
        txtAnswer1.Width = Me.ClientSize.Width
        txtAnswer2.Width = Me.ClientSize.Width
        txtAnswer3.Width = Me.ClientSize.Width
    End Sub
End Class
