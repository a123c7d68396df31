''' <summary>
''' Lets the user pick a question catalogue and a class, then store the choice. Selecting a
''' catalogue opens that SQL Server CE file under AppDir's Catalogs folder and reads its Config rows
''' into a fresh TempDatabase, the shared ClassList and the class combo box. It also advances the
''' splash form's progress bar. Saving copies the controls into the shared configuration and
''' persists it, and restarts via SetStartUp(False) when the catalogue changed. Closing only hides
''' the form, so the same instance and its control values are reused.
''' </summary>
Public Class frmConfig

    ''' <summary>
    ''' Cancelling the close and hiding instead keeps this instance alive for the next time it is
    ''' shown.
    ''' </summary>
    Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Visible = False
        e.Cancel = True
    End Sub
    Private Sub mnuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSave.Click
        Me.Visible = False

        ' The test runs before ConfigToConfigVar, so it compares the stored file name with the
        ' catalogue now chosen in the combo box.
        If PublicVars_Structures.Config.QuestionFileName <> cmbUserDatabase.Text Then
            MsgBox("Belbeno's DLT is restarted now!", MsgBoxStyle.OkOnly, "Restart!")
            ConfigToConfigVar()
            SaveConfig()
            SetStartUp(False)
        Else
            ConfigToConfigVar()
            SaveConfig()
        End If
    End Sub

    Private Sub mnuItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemCancel.Click
        ' Nothing is copied or saved here, so the stored configuration stays as it was.
        frmMain.Show()
        Me.Visible = False
    End Sub

    Private Sub cmbUserDatabase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserDatabase.SelectedIndexChanged
        ' While the form is being filled, selecting an item programmatically must not open a
        ' database.
        If Loading = True Then Exit Sub

        Dim Con As System.Data.SqlServerCe.SqlCeConnection = Nothing
        Dim DR As System.Data.SqlServerCe.SqlCeDataReader
        Dim CMD As System.Data.SqlServerCe.SqlCeCommand
        Dim strSql As String

        ' For example, choosing "a.sdf" with AppDir "\App" gives "\App\Catalogs\a.sdf".
        Dim SQLFile As String = AppDir & "\Catalogs\" & cmbUserDatabase.Text

        'connect to database
        Con = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & SQLFile & ";")
        Con.Open()

        ' The splash bar still stands where the last load left it, so it starts again from 0 with
        ' one step for each Config row of this catalogue.
        CMD = New System.Data.SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM Config", Con)
        frmSplash.pgbPart.Maximum = CMD.ExecuteScalar
        frmSplash.pgbPart.Value = 0

        ' Starts empty, so that no information of the last catalogue is shown for this one.
        PublicVars_Structures.TempDatabase = New MyDatabase()
        strSql = "SELECT * FROM Config"
        CMD = New System.Data.SqlServerCe.SqlCeCommand(strSql, Con)
        DR = CMD.ExecuteReader

        Do While DR.Read()
            Dim ConfigName As Object = DR("ConfigName")
            ' Rows with other names are ignored but still advance the progress bar.
            If ConfigName = "Classes" Then
                ' For example, "A;B" gives the two classes "A" and "B".
                PublicVars_Structures.ClassList = Split(DR("Option"), ";")
                cmbUserClass.Items().Clear()
                For Each x In PublicVars_Structures.ClassList
                    cmbUserClass.Items().Add(x)
                Next
                cmbUserClass.Text = PublicVars_Structures.Config.UserClass
                ' If the saved class is not in the list, SelectedItem is Nothing, which equals ""
                ' here, so the first class is chosen.
                If cmbUserClass.SelectedItem = "" Then
                    cmbUserClass.SelectedIndex = 0
                End If
            ElseIf ConfigName = "CreatorName" Then
                PublicVars_Structures.TempDatabase.CreatorName = DR("Option")
            ElseIf ConfigName = "CreatorAbout" Then
                PublicVars_Structures.TempDatabase.CreatorAbout = DR("Option")
            ElseIf ConfigName = "QuestionsName" Then
                PublicVars_Structures.TempDatabase.QuestionsName = DR("Option")
            ElseIf ConfigName = "QuestionsInformation" Then
                PublicVars_Structures.TempDatabase.QuestionsInformation = DR("Option")
            End If
            frmSplash.pgbPart.Value = frmSplash.pgbPart.Value + 1
        Loop

        ' A field whose row is absent stays empty.
        txtUserDatabaseInfo.Text = "" + PublicVars_Structures.TempDatabase.QuestionsName + "" + vbCrLf _
              + "Information: " + PublicVars_Structures.TempDatabase.QuestionsInformation _
              + vbCrLf + vbCrLf + "Creator: " + PublicVars_Structures.TempDatabase.CreatorName + vbCrLf _
              + PublicVars_Structures.TempDatabase.CreatorAbout

        ' Clean up.
        Con.Close()
    End Sub

    Private Sub lblDonateClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDonateClick.Click
        ' Only shows a message box; no state changes.
        MsgBox("PayPal: donations@mail.example - Subject: DrivingLicenceTrainer Donation", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Donation")
    End Sub
End Class
