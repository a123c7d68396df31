''' <summary>
''' Tests the question screen in training and in a full test: ticking answers, checking them, the
''' stats rows written, the questions picked for a pack, and the passing rule. The helpers read the
''' current question's AnswerByte, so a test can click the right or wrong boxes for whatever
''' question is shown. TakeTest drives a whole pack from the main menu and is shared by the passing
''' and failing cases. The last test runs outside Run and sets the module's rules and counters
''' directly.
''' </summary>
Public Class QuestionTests

    Private Function AnswerBoxes() As TextBox()
        Return {AppForms.frmFahrschule.txtAnswer1, AppForms.frmFahrschule.txtAnswer2, AppForms.frmFahrschule.txtAnswer3}
    End Function

    ''' <summary>
    ''' Whether the question's AnswerByte marks the answer box at this index (0 to 2) right.
    ''' </summary>
    Private Function IsRight(ByVal index As Integer) As Boolean
        ' Bit i of AnswerByte belongs to box i: with 5 (binary 101), boxes 0 and 2 are right and
        ' box 1 is wrong.
        Return ((CurrentQuestion.AnswerByte >> index) And 1) = 1
    End Function

    ''' <summary>
    ''' Clicks the answer boxes that the question's AnswerByte marks right, or those it marks wrong.
    ''' </summary>
    Private Sub Tick(ByVal right As Boolean)
        For i As Integer = 0 To 2
            If IsRight(i) = right Then Raise(AnswerBoxes()(i), "OnClick", EventArgs.Empty)
        Next
    End Sub

    Private Function StatsOf(ByVal column As String, ByVal where As String) As Object
        ' The column and the condition go into the SQL as given, so callers pass whole expressions
        ' such as "QuestionCat = 'GlobalStats'".
        Return Scalar("Stats.sdf", "SELECT " & column & " FROM Stats WHERE " & where)
    End Function

    <Fact>
    Sub TrainTicksChecksCountsAndMovesOn()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                Dim unchecked As String = screen.lblCheck.Text
                screen.MenuOK.PerformClick()
                Assert.Equal(unchecked, screen.lblCheck.Text)

                Raise(screen.txtAnswer2, "OnClick", EventArgs.Empty)
                Assert.Equal(Color.Gray, screen.txtAnswer2.BackColor)
                Raise(screen.txtAnswer2, "OnClick", EventArgs.Empty)
                Assert.Equal(Color.White, screen.txtAnswer2.BackColor)

                Dim id As Integer = CurrentQuestion.ID
                Tick(True)
                screen.MenuOK.PerformClick()
                Assert.Equal("RIGHT!", screen.lblCheck.Text)
                ' The question's own row has a NULL QuestionCat, and the GlobalStats row counts
                ' the right answer as well.
                Assert.Equal(1L, StatsOf("StatsRight", "QuestionCat IS NULL AND QuestionID = " & id))
                Assert.Equal(1L, StatsOf("StatsRight", "QuestionCat = 'GlobalStats'"))

                ' A second OK after the check moves on, and the new label starts with "G[".
                screen.MenuOK.PerformClick()
                Assert.StartsWith("G[", screen.lblCheck.Text)
            End Sub)
    End Sub

    <Fact>
    Sub TrainWrongPickMarksTheSolutionAndAddsMistakePoints()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                Dim points As Integer = GlobalStatistik.FehlerPunkte
                Tick(False)
                screen.MenuOK.PerformClick()
                Assert.Equal("WRONG!", screen.lblCheck.Text)
                For i As Integer = 0 To 2
                    ' After a wrong answer the solution is shown: the boxes marked right turn gray
                    ' and the others stay white.
                    Assert.Equal(If(IsRight(i), Color.Gray, Color.White), AnswerBoxes()(i).BackColor)
                Next
                ' The points are read before answering, so the sum checks that exactly this
                ' question's mistake points were added.
                Assert.Equal(points + CurrentQuestion.MistakePoints, GlobalStatistik.FehlerPunkte)
                Assert.Equal(1L, StatsOf("StatsWrong", "QuestionCat IS NULL AND QuestionID = " & CurrentQuestion.ID))
            End Sub)
    End Sub

    ''' <summary>
    ''' Takes a whole test from the main menu, answering every question right or wrong, and gives
    ''' the titles of the messages that it ends with.
    ''' </summary>
    Private Function TakeTest(ByVal right As Boolean, ByVal shown As List(Of MyQuestion)) As List(Of String)
        Dim screen As frmFahrschule = AppForms.frmFahrschule
        AppForms.frmMain.btnPrüfung.PerformClick()
        ' The one reply answers the result message that ends the test, and the titles of the
        ' dialogs are returned.
        Return Answering(Sub()
                             ' VB reads the loop bound once, when the loop starts inside
                             ' Answering, which is after the click has started the test.
                             For slot As Integer = 1 To QuestionPackCount
                                 ' The question is recorded before ticking, because the second OK
                                 ' moves CurrentQuestion on to the next slot.
                                 shown.Add(CurrentQuestion)
                                 Tick(right)
                                 screen.MenuOK.PerformClick()
                                 screen.MenuOK.PerformClick()
                             Next
                         End Sub, DialogResult.OK)
    End Function

    <Fact>
    Sub MakeATestFillsEachSlotByItsRulesAndPasses()
        Run(Sub()
                Dim shown As New List(Of MyQuestion)
                Assert.Equal({"Passed!"}, TakeTest(True, shown))
                Assert.Equal(1L, StatsOf("StatsRight", "QuestionCat = 'QuestionPackStats'"))
                Assert.Equal(1L, StatsOf("StatsGesamt", "QuestionCat = 'QuestionPackStats'"))
                Assert.False(AppForms.frmFahrschule.Visible)

                ' Four slots give four distinct questions, so no question is drawn twice within
                ' one pack.
                Assert.Equal(4, shown.Select(Function(q) q.ID).Distinct().Count())
                For slot As Integer = 1 To 4
                    Dim question As MyQuestion = shown(slot - 1)
                    ' The pack stores patterns with SQL's "%", which becomes Like's "*" so the
                    ' same match can be tested here.
                    Assert.True(question.QuestionID Like QuestionPack(slot).QuestionID.Replace("%", "*"))
                    Assert.Contains("B", question.Classes)
                    ' "any" leaves the picture open, while "yes" and "no" demand a question with
                    ' or without a picture.
                    If QuestionPack(slot).Picture <> "any" Then Assert.Equal(QuestionPack(slot).Picture = "yes", question.PictureExists)
                Next
            End Sub)
    End Sub

    <Fact>
    Sub MakeATestWithWrongAnswersIsNotPassed()
        Run(Sub()
                Assert.Equal({"Not passed!"}, TakeTest(False, New List(Of MyQuestion)))
                Assert.Equal(0L, StatsOf("StatsRight", "QuestionCat = 'QuestionPackStats'"))
                ' A failed pack still counts in StatsGesamt but not in StatsRight.
                Assert.Equal(1L, StatsOf("StatsGesamt", "QuestionCat = 'QuestionPackStats'"))
            End Sub)
    End Sub

    <Fact>
    Sub QuestionScreenPictureClickMenuAndClosing()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                Raise(screen.pcbPic, "OnClick", EventArgs.Empty)
                Assert.False(screen.lblQuestion.Visible)
                Raise(screen.pcbPic, "OnClick", EventArgs.Empty)
                Assert.True(screen.lblQuestion.Visible)

                screen.MenuDebug.PerformClick()
                Assert.True(screen.txtDebug.Visible)
                screen.MenuDebug.PerformClick()
                Assert.False(screen.txtDebug.Visible)

                Assert.Contains(screen.MenuQuestionInfo, screen.MenuOpen.MenuItems.Cast(Of MenuItem)())
                Assert.Equal({"Question Info"}, Answering(AddressOf screen.MenuQuestionInfo.PerformClick, DialogResult.OK))

                screen.MenuExit.PerformClick()
                Assert.False(screen.Visible)
                AppForms.frmMain.btnTraining.PerformClick()
                ' Closing the reopened screen hides it but leaves it undisposed, so My.Forms keeps
                ' handing out the same instance.
                screen.Close()
                Assert.False(screen.Visible)
                Assert.False(screen.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Sub LoadQuestionShowsItsPictureOrDummyEveryTime()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                Assert.Contains(screen.MenuLoadQuestion, screen.MenuOpen.MenuItems.Cast(Of MenuItem)())
                ' Loading 1, 2, 1, 2 checks that each load replaces the image instead of keeping
                ' the first; the two images differ in width.
                For Each id As String In {"1", "2", "1", "2"}
                    Answering(AddressOf screen.MenuLoadQuestion.PerformClick, id)
                    Assert.Equal(CInt(id), CurrentQuestion.ID)
                    Assert.Equal(If(id = "1", 60, 240), screen.pcbPic.Image.Width)
                Next

                ' After PreLoadQuestions, question 4 must still get an image, here one as wide as
                ' question 1's.
                PreLoadQuestions()
                Answering(AddressOf screen.MenuLoadQuestion.PerformClick, "4")
                Assert.Equal(60, screen.pcbPic.Image.Width)
            End Sub)
    End Sub

    <Fact>
    Sub AnswerByteBitsGiveTheRightAnswers()
        Run(Sub()
                AppForms.frmMain.btnTraining.PerformClick()
                ' Each key is an AnswerByte and each value is the expected TicketAnswers(1) to
                ' (3): 5 gives "101", 6 (binary 110) gives "011", and 8 sets only bit 3, outside
                ' the three boxes, so it gives "000".
                Dim expected As New Dictionary(Of Byte, String) From {{5, "101"}, {6, "011"}, {8, "000"}}
                For Each answerCode In expected
                    CurrentQuestion.AnswerByte = answerCode.Key
                    TicketAnswers(1) = False : TicketAnswers(2) = False : TicketAnswers(3) = False
                    CheckAnswers()
                    ' Skip(1) drops index 0, leaving boxes 1 to 3 in order.
                    Assert.Equal(answerCode.Value, String.Concat(TicketAnswers.Skip(1).Select(Function(t) If(t, "1", "0"))))
                Next
            End Sub)
    End Sub

    Private Function Passed(ByVal wrong As Integer, ByVal points As Integer) As Boolean
        QuestionPackWrongQuestions = wrong
        QuestionPackMistakePoints = points
        Return CheckQuestionPackPassed()
    End Function

    <Fact>
    Sub PassedRuleJudgesWrongQuestionsAndMistakePoints()
        ' With the rules "1-5" and "2-6": no wrong questions passes even at 20 points; one wrong
        ' passes at 5 points but not at 6; two wrong pass at 6; three wrong fail even at 0 points.
        QuestionPackPassedRules = {"1-5", "2-6"}
        Assert.True(Passed(0, 20))
        Assert.True(Passed(1, 5))
        Assert.False(Passed(1, 6))
        Assert.True(Passed(2, 6))
        Assert.False(Passed(3, 0))
        QuestionPackPassedRules = {"2-10"}
        Assert.True(Passed(1, 4))
    End Sub

End Class
