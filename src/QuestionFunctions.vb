' Loads multiple-choice questions from a SQL Server Compact catalogue into the shared AllQuestions
' array, picks them at random, shows them on frmFahrschule with three shuffled answer boxes, and
' grades the user's choice against a bit-packed AnswerByte. PreLoadQuestions fills the text fields
' of every row up front but leaves Picture unset, so QuestionToGUI later fetches the picture on
' demand through LoadAQuestion. LoadNextQuestion and GetValidQuestionPackQuestion each choose an
' ID, record it in the current QuestionPack slot, and hand it to QuestionToGUI, which copies the
' slot into CurrentQuestion and clears TicketAnswers. CheckAnswers then compares TicketAnswers
' with the decoded answer byte, updates the in-memory counters and the per-question and global
' rows in Stats.sdf. CheckQuestionPackPassed judges the accumulated pack mistakes against rule
' strings.
Imports System.IO
Imports System.Data.SqlServerCe

Module QuestionFunctions
    ''' <summary>
    ''' Shades each answer box gray when its TicketAnswers flag is set and white otherwise; flags 1
    ''' to 3 map to txtAnswer1 to txtAnswer3 and flag 0 is not read. QuestionToGUI calls it after
    ''' clearing the flags, and CheckAnswers calls it after a wrong answer, when the flags already
    ''' hold the correct answers.
    ''' </summary>
    Sub ColorAnswerLabels()


        If TicketAnswers(1) = True Then
            frmFahrschule.txtAnswer1.BackColor = Color.Gray
        Else
            frmFahrschule.txtAnswer1.BackColor = Color.White
        End If


        If TicketAnswers(2) = True Then
            frmFahrschule.txtAnswer2.BackColor = Color.Gray
        Else
            frmFahrschule.txtAnswer2.BackColor = Color.White
        End If

        If TicketAnswers(3) = True Then
            frmFahrschule.txtAnswer3.BackColor = Color.Gray
        Else
            frmFahrschule.txtAnswer3.BackColor = Color.White
        End If

    End Sub

    Sub LoadClassInfo(ByVal FahrKlasse As String, ByVal QuesType As String)

    End Sub


    Sub OrderQuestions()

    End Sub


    Sub LoadNextQuestion()

        Dim SQLString As String
        Dim SQLCommand As SqlCeCommand
        Dim Connection As SqlCeConnection = Nothing
        Dim QuestionFileToOpen As String
        Dim QuestionID As Integer

        QuestionFileToOpen = AppDir & "\Catalogs\" & Config.QuestionFileName

        Connection = New SqlCeConnection("Data Source=" & QuestionFileToOpen)
        Connection.Open()

        ' Ordering by a fresh NEWID per row shuffles the matching rows, and ExecuteScalar returns
        ' only the first column of the first row, so the result is one random ID whose Classes
        ' text contains the user's class.
        SQLString = "SELECT ID, NEWID() As MyRandId FROM Questions WHERE Classes LIKE @UserClass"
        SQLString = SQLString & " ORDER BY MyRandId"


        SQLCommand = New SqlCeCommand(SQLString, Connection)
        SQLCommand.Parameters.AddWithValue("@UserClass", "%" & Config.UserClass & "%")
        ' With no matching row ExecuteScalar returns Nothing, which CType turns into 0.
        QuestionID = CType(SQLCommand.ExecuteScalar(), Integer)

        ' The ID is recorded in the current pack slot before the counter moves on, so
        ' GetValidQuestionPackQuestion can later exclude it.
        QuestionPack(CurrentQuestionDataSet).UsedQuestion = QuestionID

        Connection.Close()

        QuestionToGUI(QuestionID)
        ' The counter stops rising once it passes 30, so further calls keep overwriting slot 31.
        If CurrentQuestionDataSet <= 30 Then
            CurrentQuestionDataSet += 1
        End If

    End Sub

    Sub LoadQuestion(ByVal QuestionID As Integer)

    End Sub

    Sub QuestionToGUI(ByVal QuestionID As Integer)
        ' A slot without its picture has not been loaded yet, or PreLoadQuestions filled it
        ' without one; only then is the row read from the catalogue.
        If AllQuestions(QuestionID).Picture Is Nothing Then
            LoadAQuestion(QuestionID)
        End If

        ' Only the positions of the three boxes are shuffled; txtAnswer1 always shows Answer1, so
        ' the TicketAnswers flags and the AnswerByte bits keep matching the same boxes.
        ReOrganizeAnswers()

        ' CurrentQuestion is the copy that CheckAnswers grades from, so its AnswerByte,
        ' MistakePoints and ID must be set here before any check.
        CurrentQuestion.ID = AllQuestions(QuestionID).ID
        CurrentQuestion.QuestionID = AllQuestions(QuestionID).QuestionID
        CurrentQuestion.QuestionType = AllQuestions(QuestionID).QuestionType
        CurrentQuestion.Annex = AllQuestions(QuestionID).Annex
        CurrentQuestion.Category = AllQuestions(QuestionID).Category
        CurrentQuestion.Topic = AllQuestions(QuestionID).Topic
        CurrentQuestion.Classes = AllQuestions(QuestionID).Classes
        CurrentQuestion.Question = AllQuestions(QuestionID).Question
        CurrentQuestion.Answer1 = AllQuestions(QuestionID).Answer1
        CurrentQuestion.Answer2 = AllQuestions(QuestionID).Answer2
        CurrentQuestion.Answer3 = AllQuestions(QuestionID).Answer3
        CurrentQuestion.MistakePoints = AllQuestions(QuestionID).MistakePoints
        CurrentQuestion.PictureExists = AllQuestions(QuestionID).PictureExists
        CurrentQuestion.AnswerByte = AllQuestions(QuestionID).AnswerByte
        CurrentQuestion.Picture = AllQuestions(QuestionID).Picture
        frmFahrschule.pcbPic.Image = CurrentQuestion.Picture


        frmFahrschule.lblQuestion.Visible = True

        ' Clearing the flags before ColorAnswerLabels resets all three boxes to white for the new
        ' question.
        TicketAnswers(1) = False
        TicketAnswers(2) = False
        TicketAnswers(3) = False

        ColorAnswerLabels()

        frmFahrschule.lblCheck.Text = ""
        frmFahrschule.lblCheck.ForeColor = Color.Black
        frmFahrschule.lblCheck.Font = New Font("Nina", 7, FontStyle.Regular)

        ' Each bracket pairs this question's AllStatistiks value with the matching GlobalStatistik
        ' value, separated by a backslash.
        frmFahrschule.lblCheck.Text = "G[" & AllStatistiks(QuestionID).Gesamt & "\" & GlobalStatistik.Gesamt & "] R[" & AllStatistiks(QuestionID).Richtig & "\" & GlobalStatistik.Richtig & "] F[" & AllStatistiks(QuestionID).Falsch & "\" & GlobalStatistik.Falsch & "] P[" & GlobalStatistik.TestFehler & "\" & GlobalStatistik.FehlerPunkte & "] %[" & AllStatistiks(QuestionID).Ratio & "\" & GlobalStatistik.Ratio & "] "
        frmFahrschule.txtAnswer1.Text = AllQuestions(QuestionID).Answer1
        frmFahrschule.txtAnswer2.Text = AllQuestions(QuestionID).Answer2
        frmFahrschule.txtAnswer3.Text = AllQuestions(QuestionID).Answer3

        ' One pass of Replace collapses pairs of line breaks, so three consecutive breaks become
        ' two and four become two.
        frmFahrschule.lblQuestion.Text = AllQuestions(QuestionID).ID & ". " & Replace(AllQuestions(QuestionID).Question, vbCrLf & vbCrLf, vbCrLf) & " "
        ' Sizing must follow the text assignment because the measured height depends on the new
        ' text.
        AutoSizeLabel(frmFahrschule.lblQuestion)

    End Sub

    ''' <summary>
    ''' Fits the label's height to its text wrapped at the label's width.
    ''' </summary>
    Sub AutoSizeLabel(ByVal TheLabel As Label)
        Dim LabelGraphics As Graphics = TheLabel.CreateGraphics()
        ' Rounding up keeps a fractional last line from being cut off; the label width is the wrap
        ' width for the measurement.
        TheLabel.Height = CInt(Math.Ceiling(LabelGraphics.MeasureString(TheLabel.Text, TheLabel.Font, TheLabel.Width).Height))
        LabelGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Places the three answer boxes at a random order of three stacked positions by applying six
    ''' random swaps to the position list.
    ''' </summary>
    Sub ReOrganizeAnswers()
        Dim Temp As Integer
        Dim Pos(3) As Integer
        Dim Randoms(2) As Byte
        Dim Randomizer As New Random()
        Pos(1) = 0
        ' Each box starts one pixel above the previous box's bottom edge, so the stack assumes all
        ' three boxes share one height; index 0 of Pos is unused.
        Pos(2) = frmFahrschule.txtAnswer2.Height - 1
        Pos(3) = (frmFahrschule.txtAnswer3.Height - 1) * 2
        For i = 1 To 6
            ' Next(1, 4) yields 1, 2 or 3 because its upper bound is exclusive; drawing the same
            ' index twice makes that swap do nothing.
            Randoms(1) = CType(Randomizer.Next(1, 4), Byte)
            Randoms(2) = CType(Randomizer.Next(1, 4), Byte)
            Temp = Pos(Randoms(1))
            Pos(Randoms(1)) = Pos(Randoms(2))
            Pos(Randoms(2)) = Temp
        Next


        With frmFahrschule
            .txtAnswer1.Top = Pos(1)
            .txtAnswer2.Top = Pos(2)
            .txtAnswer3.Top = Pos(3)

        End With

    End Sub


    ''' <summary>
    ''' Grades the user's flags against CurrentQuestion.AnswerByte, reports RIGHT or WRONG, updates
    ''' the in-memory counters, and rewrites this question's row and the global row in Stats.sdf.
    ''' </summary>
    Sub CheckAnswers()

        Dim CurrentQuestionAnswerByte As Byte

        CurrentQuestionAnswerByte = CurrentQuestion.AnswerByte

        Dim NewAnswers(3) As Boolean
        ' NewAnswers(0) serves as the all-match flag; NewAnswers(1) to NewAnswers(3) receive the
        ' decoded correct answers.
        NewAnswers(0) = True

        ' Bits are peeled from the highest down: with p = 2^(i-1), the test holds only when p <=
        ' value < 2p, and p is then subtracted. For AnswerByte 5: i=3 gives 1+4=5, true, leaving
        ' 1; i=2 gives 1+2=3, false; i=1 gives 0+1=1, true. So answers 1 and 3 are correct. A byte
        ' of 8 or more fails every test.
        For i = 3 To 1 Step -1
            If (((CurrentQuestionAnswerByte Mod 2 ^ (i - 1) + 2 ^ (i - 1)) = CurrentQuestionAnswerByte) And (CurrentQuestionAnswerByte > 0)) Then
                CurrentQuestionAnswerByte = CurrentQuestionAnswerByte - 2 ^ (i - 1)
                NewAnswers(i) = True
            Else
                NewAnswers(i) = False
            End If
        Next

        ' Any mismatch clears the all-match flag and overwrites the user's flag with the correct
        ' value, so after this loop TicketAnswers holds the correct answers.
        For i = 1 To 3
            If NewAnswers(i) <> TicketAnswers(i) Then
                TicketAnswers(i) = NewAnswers(i)
                NewAnswers(0) = False
            End If
        Next

        frmFahrschule.lblCheck.Text = ""
        frmFahrschule.lblCheck.Font = New Font("Tahoma", 9, FontStyle.Bold)


        Dim myDatum As String
        Dim Conn As SqlCeConnection
        Dim sdfFile As String
        ' Statistics live in their own database in AppDir, not in the question catalogue.
        sdfFile = AppDir & "\Stats.sdf"

        Dim mycommand As SqlCeCommand
        Dim myreader As SqlCeDataReader
        Dim RstatsGesamt As Integer
        Dim RstatsRight As Integer
        Dim GstatsGesamt As Integer
        Dim GstatsRight As Integer

        Dim AnswerStatString As String
        Dim AnswerGlobalStatString As String

        Dim Rwrong As Integer
        Dim Rgesamt As Integer
        Dim Rratio As Integer
        Dim Rnewright As Integer

        Dim Gwrong As Integer
        Dim Ggesamt As Integer
        Dim Gratio As Integer
        Dim Gnewright As Integer


        Dim mycommandGlobal As SqlCeCommand
        Dim myreaderGlobal As SqlCeDataReader
        Dim AnswerGlobalStatGlobalString As String


        Conn = New SqlCeConnection("Data Source=" & sdfFile)
        Conn.Open()

        ' This method only updates, so both the per-question row and the GlobalStats row for this
        ' file and user must already exist; the reads rely on Read having positioned each reader
        ' on a row.
        AnswerStatString = "SELECT StatsRight, StatsGesamt FROM Stats WHERE QuestionID = @QuestionID AND QuestionFile = @QuestionFile AND UserID= @UserID"
        mycommand = New SqlCeCommand(AnswerStatString, Conn)
        mycommand.Parameters.AddWithValue("@QuestionID", CStr(CurrentQuestion.ID))
        ' Appending an empty string turns a Nothing file name into an empty string, so the
        ' parameter always has a value.
        mycommand.Parameters.AddWithValue("@QuestionFile", Config.QuestionFileName & "")
        mycommand.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        myreader = mycommand.ExecuteReader
        myreader.Read()


        AnswerGlobalStatString = "SELECT StatsRight, StatsGesamt FROM Stats WHERE QuestionCat = 'GlobalStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"
        mycommandGlobal = New SqlCeCommand(AnswerGlobalStatString, Conn)
        mycommandGlobal.Parameters.AddWithValue("@QuestionFile", Config.QuestionFileName & "")
        mycommandGlobal.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        myreaderGlobal = mycommandGlobal.ExecuteReader
        myreaderGlobal.Read()

        If NewAnswers(0) = True Then

            frmFahrschule.lblCheck.Text = "RIGHT!"
            frmFahrschule.lblCheck.ForeColor = Color.Green


            QuestionStatistik.Richtig += 1
            GlobalStatistik.Richtig += 1

            Rnewright = 1
            Rgesamt = 1
            ' On a right answer both the right count and the total grow by one.
            RstatsRight = myreader.Item("StatsRight")
            RstatsRight += Rnewright
            RstatsGesamt = myreader.Item("StatsGesamt")
            RstatsGesamt += Rgesamt

            Gnewright = 1
            Ggesamt = 1
            GstatsRight = myreaderGlobal.Item("StatsRight")
            GstatsRight += Gnewright
            GstatsGesamt = myreaderGlobal.Item("StatsGesamt")
            GstatsGesamt += Ggesamt

        Else
            frmFahrschule.lblCheck.Text = "WRONG!"
            frmFahrschule.lblCheck.ForeColor = Color.Red

            QuestionStatistik.Falsch += 1
            GlobalStatistik.Falsch += 1

            ' A wrong answer adds the question's mistake points to the global total and, during a
            ' pack, to the pack's tallies that CheckQuestionPackPassed reads.
            GlobalStatistik.FehlerPunkte += CurrentQuestion.MistakePoints
            TicketAnswers(1) = NewAnswers(1)
            TicketAnswers(2) = NewAnswers(2)
            TicketAnswers(3) = NewAnswers(3)

            If NeedQuestionPack Then
                QuestionPackWrongQuestions += 1
                QuestionPackMistakePoints += CurrentQuestion.MistakePoints
            End If
            ' Coloring here grays the correct boxes, because TicketAnswers now holds the correct
            ' answers.
            ColorAnswerLabels()


            Rnewright = 0
            Rgesamt = 1
            ' On a wrong answer only the total grows; the wrong count is derived later as total
            ' minus right.
            RstatsRight = myreader.Item("StatsRight")
            RstatsGesamt = myreader.Item("StatsGesamt")
            RstatsGesamt += Rgesamt


            Gnewright = 0
            Ggesamt = 1
            GstatsRight = myreaderGlobal.Item("StatsRight")
            GstatsGesamt = myreaderGlobal.Item("StatsGesamt")
            GstatsGesamt += Ggesamt

        End If

        ' Int truncates the percentage: 3 right out of 7 gives 42.857, stored as 42. The total was
        ' just increased by one, so it is at least 1 whenever the stored total is not negative.
        Rwrong = RstatsGesamt - RstatsRight
        Rratio = Int(RstatsRight / RstatsGesamt * 100)
        Gwrong = GstatsGesamt - GstatsRight
        Gratio = Int(GstatsRight / GstatsGesamt * 100)

        ' The date is stored as an eight-digit year, month, day string.
        myDatum = Date.Today.ToString("yyyyMMdd")

        ' All values are sent as strings; the WHERE keys match the SELECT above, so the same row
        ' that was read is rewritten.
        AnswerStatString = "UPDATE Stats SET StatsRight = @StatsRight, StatsWrong = @StatsWrong, StatsGesamt = @StatsGesamt, StatsRatio = @StatsRatio, CurrentDate = @CurrentDate WHERE QuestionID = @QuestionID AND QuestionFile = @QuestionFile AND UserID= @UserID"
        mycommand = New SqlCeCommand(AnswerStatString, Conn)
        mycommand.Parameters.AddWithValue("@StatsRight", CStr(RstatsRight))
        mycommand.Parameters.AddWithValue("@StatsWrong", CStr(Rwrong))
        mycommand.Parameters.AddWithValue("@StatsGesamt", CStr(RstatsGesamt))
        mycommand.Parameters.AddWithValue("@StatsRatio", CStr(Rratio))
        mycommand.Parameters.AddWithValue("@CurrentDate", myDatum)
        mycommand.Parameters.AddWithValue("@QuestionID", CStr(CurrentQuestion.ID))
        mycommand.Parameters.AddWithValue("@QuestionFile", Config.QuestionFileName & "")
        mycommand.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        mycommand.ExecuteNonQuery()

        ' The global row is keyed by QuestionCat rather than QuestionID, and gets the same set of
        ' columns.
        AnswerGlobalStatGlobalString = "UPDATE Stats SET StatsRight = @StatsRight, StatsWrong = @StatsWrong, StatsGesamt = @StatsGesamt, StatsRatio = @StatsRatio, CurrentDate = @CurrentDate WHERE QuestionCat = 'GlobalStats' AND QuestionFile = @QuestionFile AND UserID= @UserID"
        mycommand = New SqlCeCommand(AnswerGlobalStatGlobalString, Conn)
        mycommand.Parameters.AddWithValue("@StatsRight", CStr(GstatsRight))
        mycommand.Parameters.AddWithValue("@StatsWrong", CStr(Gwrong))
        mycommand.Parameters.AddWithValue("@StatsGesamt", CStr(GstatsGesamt))
        mycommand.Parameters.AddWithValue("@StatsRatio", CStr(Gratio))
        mycommand.Parameters.AddWithValue("@CurrentDate", myDatum)
        mycommand.Parameters.AddWithValue("@QuestionFile", Config.QuestionFileName & "")
        mycommand.Parameters.AddWithValue("@UserID", CStr(Config.CurrentUserID))
        mycommand.ExecuteNonQuery()

        Conn.Close()


    End Sub

    Sub SaveStatistik()

    End Sub

    ''' <summary>
    ''' Reads every catalogue row into AllQuestions at its ID, advancing the splash progress bar,
    ''' but stores no picture bitmap, which QuestionToGUI later detects as Nothing.
    ''' </summary>
    Sub PreLoadQuestions()

        frmSplash.pgbPart.Value = 0

        Dim SQLString As String
        Dim SQLCommand As SqlCeCommand
        Dim reader As SqlCeDataReader
        Dim Connection As SqlCeConnection = Nothing
        Dim QuestionFileToOpen As String
        Dim MaxRecords As Integer
        Dim ActualRecord As Integer

        QuestionFileToOpen = AppDir & "\Catalogs\" & Config.QuestionFileName

        Connection = New SqlCeConnection("Data Source=" & QuestionFileToOpen & ";")

        Connection.Open()

        ' The row count sets the progress bar's range before the rows are read.
        SQLString = "SELECT COUNT(*) FROM Questions"
        SQLCommand = New SqlCeCommand(SQLString, Connection)

        MaxRecords = CType(SQLCommand.ExecuteScalar(), Integer)
        frmSplash.pgbPart.Maximum = MaxRecords


        SQLString = "SELECT * FROM Questions ORDER BY ID ASC"

        SQLCommand = New SqlCeCommand(SQLString, Connection)
        reader = SQLCommand.ExecuteReader


        While reader.Read()

            ' The row's ID is used directly as the array index, so AllQuestions must be large
            ' enough for the largest ID in the catalogue.
            ActualRecord = reader.Item("ID")

            AllQuestions(ActualRecord).ID = ActualRecord
            AllQuestions(ActualRecord).QuestionID = CType(reader("QuestionID"), String)
            AllQuestions(ActualRecord).QuestionType = reader("QuestionType").ToString
            AllQuestions(ActualRecord).Annex = reader("Annex").ToString
            AllQuestions(ActualRecord).Category = reader("Category").ToString
            AllQuestions(ActualRecord).Topic = reader("Topic").ToString
            AllQuestions(ActualRecord).Classes = reader("Classes").ToString
            AllQuestions(ActualRecord).Question = reader("Question").ToString
            AllQuestions(ActualRecord).Answer1 = reader("Answer1").ToString
            AllQuestions(ActualRecord).Answer2 = reader("Answer2").ToString
            AllQuestions(ActualRecord).Answer3 = reader("Answer3").ToString
            AllQuestions(ActualRecord).MistakePoints = CType(reader("MistakePoints"), Integer)
            AllQuestions(ActualRecord).AnswerByte = CType(reader("AnswerByte"), Byte)

            ' A NULL picture reads as DBNull, whose ToString is empty; any stored picture gives
            ' non-empty text.
            If Len(reader("Picture").ToString) <> 0 Then
                AllQuestions(ActualRecord).PictureExists = True
            Else
                AllQuestions(ActualRecord).PictureExists = False
            End If

            ' IDs below the row count just advance the bar; others also widen it. With 100 rows
            ' numbered 1 to 100, rows 1 to 99 bring Value to 99, then ID 100 makes Maximum 101 and
            ' Value 100.
            If ActualRecord < MaxRecords Then
                frmSplash.pgbPart.Value = frmSplash.pgbPart.Value + 1
            Else
                frmSplash.pgbPart.Maximum = frmSplash.pgbPart.Maximum + 1
                frmSplash.pgbPart.Value = frmSplash.pgbPart.Value + 1
            End If

        End While

        Connection.Close()

    End Sub

    ''' <summary>
    ''' Loads one question by ID into AllQuestions with its picture, or dummy.jpg when it has none.
    ''' </summary>
    Sub LoadAQuestion(ByVal QuestionID As Integer)

        Dim SQLString As String
        Dim SQLCommand As SqlCeCommand
        Dim reader As SqlCeDataReader
        Dim Connection As SqlCeConnection = Nothing
        Dim QuestionFileToOpen As String
        Dim MaxRecords As Integer
        Dim ActualRecord As Integer

        QuestionFileToOpen = AppDir & "\Catalogs\" & Config.QuestionFileName

        Connection = New SqlCeConnection("Data Source=" & QuestionFileToOpen & ";")
        Connection.Open()

        ' The ID is bound as a string parameter; the query returns at most the rows with that ID.
        SQLString = "SELECT * FROM QUESTIONS WHERE ID = @ID"

        SQLCommand = New SqlCeCommand(SQLString, Connection)
        SQLCommand.Parameters.AddWithValue("@ID", CStr(QuestionID))


        reader = SQLCommand.ExecuteReader

        ' With no matching row the body never runs, and the slot keeps whatever it held, including
        ' a Picture of Nothing.
        While reader.Read()

            ActualRecord = reader.Item("ID")

            AllQuestions(ActualRecord).ID = ActualRecord
            AllQuestions(ActualRecord).QuestionID = CType(reader("QuestionID"), String)
            AllQuestions(ActualRecord).QuestionType = reader("QuestionType").ToString
            AllQuestions(ActualRecord).Annex = reader("Annex").ToString
            AllQuestions(ActualRecord).Category = reader("Category").ToString
            AllQuestions(ActualRecord).Topic = reader("Topic").ToString
            AllQuestions(ActualRecord).Classes = reader("Classes").ToString
            AllQuestions(ActualRecord).Question = reader("Question").ToString
            AllQuestions(ActualRecord).Answer1 = reader("Answer1").ToString
            AllQuestions(ActualRecord).Answer2 = reader("Answer2").ToString
            AllQuestions(ActualRecord).Answer3 = reader("Answer3").ToString
            AllQuestions(ActualRecord).MistakePoints = CType(reader("MistakePoints"), Integer)
            AllQuestions(ActualRecord).AnswerByte = CType(reader("AnswerByte"), Byte)

            If Len(reader("Picture").ToString) <> 0 Then
                AllQuestions(ActualRecord).PictureExists = True

                Dim blob As Byte()

                blob = CType(reader("Picture"), Byte())
                ' The picture is written to TempPic.jpg and the bitmap is copied from that file, so
                ' the file is free again for the next picture.
                Dim picStream As New FileStream(AppDir & "\TempPic.jpg", FileMode.Create, FileAccess.Write)
                Dim picWriter As New BinaryWriter(picStream)
                picWriter.Write(blob)
                picWriter.Close()
                picStream.Close()

                Using TempPic As New Bitmap(Path.Combine(AppDir, "TempPic.jpg"))
                    AllQuestions(ActualRecord).Picture = New Bitmap(TempPic)
                End Using
            Else
                AllQuestions(ActualRecord).PictureExists = False
                ' dummy.jpg from AppDir fills the slot, so Picture is never left Nothing for a row
                ' that was found.
                AllQuestions(ActualRecord).Picture = New Bitmap(Path.Combine(AppDir, "dummy.jpg"))
            End If

            ' MaxRecords is never assigned in this method and stays 0, so for any positive ID the
            ' else branch runs and both Maximum and Value of the splash bar rise by one.
            If ActualRecord < MaxRecords Then
                frmSplash.pgbPart.Value = frmSplash.pgbPart.Value + 1
            Else
                frmSplash.pgbPart.Maximum = frmSplash.pgbPart.Maximum + 1
                frmSplash.pgbPart.Value = frmSplash.pgbPart.Value + 1
            End If

        End While

        Connection.Close()


    End Sub

    ''' <summary>
    ''' Picks a random question for the current pack slot that matches the user's class, the slot's
    ''' QuestionID pattern and the slot's picture rule, excluding IDs already used by earlier slots,
    ''' then records and shows it.
    ''' </summary>
    Sub GetValidQuestionPackQuestion()
        Dim SQLString As String
        Dim SQLCommand As SqlCeCommand
        Dim Connection As SqlCeConnection = Nothing
        Dim QuestionFileToOpen As String
        Dim QuestionID As Integer
        Dim i As Integer

        QuestionFileToOpen = AppDir & "\Catalogs\" & Config.QuestionFileName

        Connection = New SqlCeConnection("Data Source=" & QuestionFileToOpen)
        Connection.Open()


        ' The picture filter must be appended before the exclusions and the ORDER BY, and it reads
        ' the current slot, so it must run before the counter is increased.
        SQLString = "SELECT ID, NEWID() As MyRandId FROM Questions WHERE Classes LIKE @UserClass AND QuestionID LIKE @PackQuestionID" & GetPictureNeedQuery()

        ' With CurrentQuestionDataSet = 3 this appends " AND NOT ID = @Used1 AND NOT ID = @Used2",
        ' one placeholder per earlier slot.
        If CurrentQuestionDataSet > 1 Then
            For i = 1 To CurrentQuestionDataSet - 1
                SQLString = SQLString & " AND NOT ID = @Used" & i
            Next
        End If

        SQLString = SQLString & " ORDER BY MyRandId"

        SQLCommand = New SqlCeCommand(SQLString, Connection)
        SQLCommand.Parameters.AddWithValue("@UserClass", "%" & Config.UserClass & "%")
        ' The slot's QuestionID is matched with LIKE as given; an empty or Nothing value becomes
        ' an empty pattern.
        SQLCommand.Parameters.AddWithValue("@PackQuestionID", QuestionPack(CurrentQuestionDataSet).QuestionID & "")
        For i = 1 To CurrentQuestionDataSet - 1
            SQLCommand.Parameters.AddWithValue("@Used" & CStr(i), CStr(QuestionPack(i).UsedQuestion))
        Next
        QuestionID = CType(SQLCommand.ExecuteScalar(), Integer)

        QuestionPack(CurrentQuestionDataSet).UsedQuestion = QuestionID

        Connection.Close()

        ' Unlike LoadNextQuestion, the counter is increased before display and has no upper limit.
        CurrentQuestionDataSet += 1

        QuestionToGUI(QuestionID)

    End Sub

    ''' <summary>
    ''' Builds the SQL condition for the current pack slot: "yes" requires a picture, "no" requires
    ''' none, and any other value adds no filter.
    ''' </summary>
    Function GetPictureNeedQuery() As String
        If QuestionPack(CurrentQuestionDataSet).Picture = "yes" Then
            Return " AND NOT Picture IS NULL"
        ElseIf QuestionPack(CurrentQuestionDataSet).Picture = "no" Then
            Return " AND Picture IS NULL"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns a full ORDER BY clause over Stats columns, so the query it joins must include the
    ''' Stats table and have no ORDER BY of its own; RAND() breaks ties.
    ''' </summary>
    Function GetOrderString() As String
        Dim StringOrder As String
        Dim OrderType As Integer

        Dim Rand As New Random()

        StringOrder = ""
        ' Next(1, 10) yields 1 to 9, so StatsRight, StatsWrong and StatsGesamt each get a 2 in 9
        ' chance and StatsRatio 3 in 9; every value has a case, so the empty default is never
        ' returned.
        OrderType = Rand.Next(1, 10)

        Select Case OrderType
            Case 1, 2
                StringOrder = "ORDER BY Stats.StatsRight ASC, RAND()"
            Case 3, 4
                StringOrder = "ORDER BY Stats.StatsWrong DESC, RAND()"
            Case 5, 6
                StringOrder = "ORDER BY Stats.StatsGesamt ASC, RAND()"
            Case 7, 8, 9
                StringOrder = "ORDER BY Stats.StatsRatio ASC, RAND()"
        End Select


        Return StringOrder
    End Function


    ''' <summary>
    ''' Decides whether a pack passes: no wrong answers always passes, otherwise the rule whose
    ''' first number equals the wrong count decides by comparing the mistake points with its second
    ''' number.
    ''' </summary>
    Function CheckQuestionPackPassed() As Boolean

        Dim MinimumRules As Integer
        Dim StringArray(1) As String
        Dim i As Integer


        ' Each rule must have the form "count-points"; MinimumRules is the number of rules, not a
        ' count of mistakes.
        MinimumRules = QuestionPackPassedRules.Length
        CheckQuestionPackPassed = True

        ' The result starts as True, so it stays True when no wrong answers were recorded or when
        ' no rule decides.
        If QuestionPackWrongQuestions > 0 Then

            For i = 0 To MinimumRules - 1
                StringArray = Split(QuestionPackPassedRules(i), "-")

                ' With rules "1-4" and "2-6": 1 wrong with 5 points fails the first rule; 2 wrong
                ' with 6 points passes the second.
                If QuestionPackWrongQuestions = CDbl(StringArray(0)) Then
                    If QuestionPackMistakePoints <= CDbl(StringArray(1)) Then
                        Exit For
                    Else
                        CheckQuestionPackPassed = False
                        Exit For
                    End If

                ElseIf QuestionPackWrongQuestions > MinimumRules Then
                    CheckQuestionPackPassed = False
                    Exit For
                End If
            Next
        End If

    End Function

End Module
