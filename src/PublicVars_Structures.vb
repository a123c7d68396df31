' Holds the application-wide state that the forms share: flags, the about text, class and category
' lists, the current question and its statistics, the question pack, the loaded database header,
' the configuration, and the full question and statistics tables. All of it sits in one module, so
' any form reads and writes these fields directly instead of passing values along. The structures
' at the end define the records stored in those fields.
Imports System.Drawing

Module PublicVars_Structures
    '**************************************************************************************************************************************
    '*********************************************Konstanten Declerations******************************************************************
    Public NeedDLTRestart As Boolean = False
    Public Loading As Boolean = True

    ''' <summary>
    ''' Version is read by the AboutTextComplete initializer below, and module fields initialise in
    ''' declaration order, so this line must stay above that one.
    ''' </summary>
    Public Version As String = "0.5B"
    ''' <summary>
    ''' The text is built as one string of lines joined with vbCrLf, with Version inserted into the
    ''' third line. The ~, $ and &amp; characters are part of the string itself, and nothing in this
    ''' module gives them any meaning.
    ''' </summary>
    Public AboutTextComplete As String = "Belbeno's$" & vbCrLf & _
                                "Driving Licence Trainer$" & vbCrLf & _
                                "Version &" & Version & vbCrLf & _
                                "~~~~" & vbCrLf & _
                                "C:\>&d~ir~~~" & vbCrLf & _
                                "Directory of C:\.$" & vbCrLf & _
                                "~.       <DIR>     &14-04-1991$" & vbCrLf & _
                                "~..      <DIR>     &27-07-1990$" & vbCrLf & _
                                "~Doom    <DIR>     &10-12-1993$" & vbCrLf & _
                                "~Duke3D  <DIR>     &29-01-1997$" & vbCrLf & _
                                " " & vbCrLf & _
                                "~0 File(s) 0 Bytes.$~" & vbCrLf & _
                                "~2 Dir(s)  200,800 Bytes free.$" & vbCrLf & _
                                "$" & vbCrLf & _
                                "C:\>&~~a:~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "A:\>&~~loa~d-k~aiser~-d~rivers~~~~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "~NO &~DRIVERS &~THERE&..." & vbCrLf & _
                                "~Error /()§%[8)=?&~§/%§=§%?`?*'ÄÖÜ:_%?&~`?*²³]}³³[_" & vbCrLf & _
                                " " & vbCrLf & _
                                "~Hello World!$~~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "~PLEASE DONATE$" & vbCrLf & _
                                "~PAYPAL: $donate@mail.example~~" & vbCrLf & _
                                "~Subject: $~" & vbCrLf & _
                                "~DrivingLicenceTrainer Donation~~~~~~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "A:\>&~~c:" & vbCrLf & _
                                " " & vbCrLf & _
                                "C:\>&~~cd Do~om" & vbCrLf & _
                                "$" & vbCrLf & _
                                "C:\Doom>&~~d~oom" & vbCrLf & _
                                "~$~" & vbCrLf & _
                                "~Loading&~.~.~.~~.~~.~~~.~~~.~~~~.~~~~~.~~~~~.~~~~~~.~~~~~~~.~~~~~~~.~~~~~" & vbCrLf & _
                                "~Error&~~ Drivers missing!&~" & vbCrLf & _
                                "~ Closing&~.~.~.~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "C:\Doom>&~~a:~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "A:\>&~~donate~~~~~" & vbCrLf & _
                                "$" & vbCrLf & _
                                "~PLEASE DONATE$" & vbCrLf & _
                                "~PAYPAL: $donate@mail.example~~" & vbCrLf & _
                                "~Subject: $~" & vbCrLf & _
                                "~DrivingLicenceTrainer Donation~~~~~~~" & vbCrLf
    ''' <summary>
    ''' AboutText starts as the same text but is a separate field, so assigning a new or shortened
    ''' string to it leaves AboutTextComplete unchanged.
    ''' </summary>
    Public AboutText As String = AboutTextComplete

    ''' <summary>
    ''' ClassList and CategoryList have no bounds here and stay Nothing until they are sized with
    ''' ReDim.
    ''' </summary>
    Public ClassList() As String
    ''' <summary>
    ''' A Byte counter holds 0 to 255, and with VB's default checked arithmetic, incrementing it
    ''' past 255 throws an OverflowException.
    ''' </summary>
    Public ClassCounter As Byte
    Public CategoryList() As String
    Public CategoryCounter As Byte
    Public CategoryPictureOnly As Boolean
    ''' <summary>
    ''' A VB array declaration gives the upper index and not the count, so this array holds four
    ''' answers, indices 0 through 3.
    ''' </summary>
    Public TicketAnswers(3) As Boolean


    '**************************************************************************************************************************************
    '*********************************************Public Variables List********************************************************************
    Public CurrentQuestion As MyQuestion
    Public CurrentQuestionDataSet As Integer
    Public QuestionStatistik As Statistik
    Public GlobalStatistik As Statistik

    Public NeedQuestionPack As Boolean
    ''' <summary>
    ''' There are 1025 slots, indices 0 to 1024, and QuestionPackCount is a separate field, not
    ''' derived from the array.
    ''' </summary>
    Public QuestionPack(1024) As MyQuestionPack
    Public QuestionPackCount As Integer
    Public QuestionPackMistakePoints As Integer
    Public QuestionPackWrongQuestions As Integer
    ''' <summary>
    ''' This array is unsized and stays Nothing until it is sized with ReDim.
    ''' </summary>
    Public QuestionPackPassedRules() As String

    Public AppDir As String
    Public CurrentDatabase As MyDatabase
    Public TempDatabase As MyDatabase
    Public Config As MyConfig
    ''' <summary>
    ''' AllQuestions and AllStatistiks both hold 8193 elements, indices 0 to 8192, so the same index
    ''' is valid in both arrays.
    ''' </summary>
    Public AllQuestions(8192) As MyQuestion
    Public AllStatistiks(8192) As Statistik

    '**************************************************************************************************************************************
    '*********************************************Public Structures List*******************************************************************
    Public Structure MyConfig
        Dim QuestionFileName As String
        Dim CurrentUser As String
        Dim CurrentUserID As Integer
        Dim UsersScreenStartUp As Boolean
        Dim MaxDataSet As Integer
        Dim UserClass As String
    End Structure

    Public Structure MyDatabase
        Dim CreatorName As String
        Dim CreatorAbout As String
        Dim QuestionsName As String
        Dim QuestionsInformation As String
    End Structure

    ''' <summary>
    ''' MyQuestion is a value type, so assigning it (for example CurrentQuestion = AllQuestions(i))
    ''' copies the fields, but Picture still refers to the same Bitmap object.
    ''' </summary>
    Public Structure MyQuestion
        Dim ID As Integer
        Dim QuestionID As String
        Dim QuestionType As String
        Dim Annex As String
        Dim Category As String
        Dim Topic As String
        Dim Classes As String
        Dim Question As String
        Dim Answer1 As String
        Dim Answer2 As String
        Dim Answer3 As String
        Dim MistakePoints As Integer
        ''' <summary>
        ''' In a default MyQuestion, Picture is Nothing and PictureExists is False.
        ''' </summary>
        Dim Picture As Bitmap
        Dim PictureExists As Boolean
        Dim AnswerByte As Byte
    End Structure

    Public Structure MyQuestionPack
        Dim ID As Integer
        Dim QuestionID As String
        ''' <summary>
        ''' Here Picture is a String, unlike the Bitmap field of the same name in MyQuestion.
        ''' </summary>
        Dim Picture As String
        Dim UsedQuestion As Integer
    End Structure

    ''' <summary>
    ''' All counters start at zero, and Ratio is an Integer, so the percentage is held as a whole
    ''' number.
    ''' </summary>
    Public Structure Statistik
        Dim Gesamt As Integer 'Gesamtzahl Fragen
        Dim Richtig As Integer
        Dim Falsch As Integer
        Dim Ratio As Integer 'Prozentzahl
        Dim FehlerPunkte As Integer 'Faktor 7**WICHTIG**
        Dim TestFehler As Integer 'Fehler beim letzen Prüfungstest
    End Structure

End Module
