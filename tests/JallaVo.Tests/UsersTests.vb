Imports System.IO

Public Class UsersTests

    Private Function ConfigLines() As String()
        Return File.ReadAllLines(Path.Combine(AppDir, "config.cfg"))
    End Function

    Private Function UserCount() As Long
        Return CLng(Scalar("Stats.sdf", "SELECT COUNT(*) FROM Users"))
    End Function

    ''' <summary>
    ''' Adds a user through Edit > Add New User and answers the restart message.
    ''' </summary>
    Private Function AddUser(ByVal name As String) As List(Of String)
        ' The name answers the "New User" input box and OK answers the "Restart!" message; any
        ' further dialog is cancelled.
        Return Answering(AddressOf AppForms.frmUsers.mnuItemNewUser.PerformClick, name, DialogResult.OK)
    End Function

    <Fact>
    Sub AddUserMakesItCurrentWithEmptyStatisticsAndOkSwitchesBack()
        Run(Sub()
                Dim users As frmUsers = AppForms.frmUsers
                AppForms.frmMain.btnUser.PerformClick()
                Assert.Equal({"New User", "Restart!"}, AddUser("Anna"))
                ' Adding makes the new user current at once: its name goes to the first line of
                ' config.cfg, and 8 per-question rows are made under its ID.
                Assert.Equal("Anna", ConfigLines()(0))
                Assert.Contains("Anna", users.lstUsers.Items.Cast(Of String)())
                Assert.Equal("User - Anna", AppForms.frmMain.btnUser.Text)
                Assert.Equal(8L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats WHERE QuestionCat IS NULL AND UserID = " & Config.CurrentUserID))

                ' Tom's catalogue has another question 8 and a mixture of three slots.
                File.Copy(Path.Combine(AppDir, "Catalogs", "Sample.sdf"), Path.Combine(AppDir, "Catalogs", "Other.sdf"))
                ' The three statements run in one call, and lowering QuestionMixtureCount to 3
                ' matches the removal of the slot 4 rows.
                Scalar("Catalogs/Other.sdf", "UPDATE Questions SET Question = 'Other' WHERE ID = 8; DELETE FROM QuestionMixture WHERE QuestionNumber = 4; UPDATE Config SET ""Option"" = '3' WHERE ConfigName = 'QuestionMixtureCount'")
                ' Tom is inserted straight into Users, so LoadUserNames must run before he can be
                ' listed.
                Scalar("Stats.sdf", "INSERT INTO Users (Username, UserClass, CurrentQuestionFile) VALUES ('Tom', 'B', 'Other.sdf')")
                LoadUserNames()
                AppForms.frmMain.btnTraining.PerformClick()
                ' Question 8 is loaded from Sample.sdf first, so after the switch the form must
                ' read Tom's catalogue instead of keeping this one.
                Answering(AddressOf AppForms.frmFahrschule.MenuLoadQuestion.PerformClick, "8")
                AppForms.frmFahrschule.Close()
                users.lstUsers.SelectedItem = "Tom"
                ' OK on a selected user switches to it, together with its catalogue and question
                ' mixture.
                users.MenuItemOK.PerformClick()
                Assert.Equal("User - Tom", AppForms.frmMain.btnUser.Text)
                AppForms.frmMain.btnTraining.PerformClick()
                Answering(AddressOf AppForms.frmFahrschule.MenuLoadQuestion.PerformClick, "8")
                Assert.Equal("Other", CurrentQuestion.Question)
                Assert.Equal(3, QuestionPackCount)

                users.lstUsers.SelectedItem = "Learner"
                users.MenuItemOK.PerformClick()
                Assert.Equal("Learner", ConfigLines()(0))
                Assert.Equal(1, Config.CurrentUserID)
                ' Back on Learner, the pack count returns to the sample catalogue's 4 slots, and
                ' the users form has closed.
                Assert.Equal(4, QuestionPackCount)
                Assert.False(users.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub AddUserRefusesAnEmptyNameAndANameInUse()
        Run(Sub()
                AppForms.frmMain.btnUser.PerformClick()
                ' The typed text is two apostrophes; this text and the existing name "Learner"
                ' each end in an "Error" message and add no user.
                Assert.Equal({"New User", "Error"}, AddUser("''"))
                Assert.Equal({"New User", "Error"}, AddUser("Learner"))
                Assert.Equal(1L, UserCount())
            End Sub)
    End Sub

    <Fact>
    Sub EditUsernameRenamesTheUserForTheNextStart()
        Run(Sub()
                Dim users As frmUsers = AppForms.frmUsers
                AppForms.frmMain.btnUser.PerformClick()
                ' Editing renames the only user in place: its ID is still 1 after SetStartUp
                ' reloads.
                Assert.Equal({"Edit User"}, Answering(AddressOf users.MenuItemEditUser.PerformClick, "Lena"))
                Assert.Equal({"Lena"}, users.lstUsers.Items.Cast(Of String)())
                SetStartUp()
                Assert.Equal(1, Config.CurrentUserID)
                Assert.Equal("User - Lena", AppForms.frmMain.btnUser.Text)

                AddUser("Anna")
                users.lstUsers.SelectedItem = "Lena"
                ' Renaming another user leaves the current user and config.cfg as they were.
                Answering(AddressOf users.MenuItemEditUser.PerformClick, "Lea")
                Assert.Equal("Anna", Config.CurrentUser)
                Assert.Equal("Anna", ConfigLines()(0))
            End Sub)
    End Sub

    <Fact>
    Sub DeleteUserAsksFirstRemovesItsStatisticsAndKeepsTheLastUser()
        Run(Sub()
                Dim users As frmUsers = AppForms.frmUsers
                AppForms.frmMain.btnUser.PerformClick()
                AddUser("Anna")
                users.lstUsers.SelectedItem = "Learner"
                ' Answering No to the confirmation must keep both users.
                Answering(AddressOf users.mnuItemDeleteUser.PerformClick, DialogResult.No)
                Assert.Equal(2L, UserCount())

                Answering(AddressOf users.mnuItemDeleteUser.PerformClick, DialogResult.Yes)
                Assert.Equal({"Anna"}, users.lstUsers.Items.Cast(Of String)())
                Assert.Equal(0L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats WHERE UserID = 1"))

                ' Tom becomes the current user when added, so deleting him must fall back to Anna
                ' in config.cfg and on the main button.
                AddUser("Tom")
                users.lstUsers.SelectedItem = "Tom"
                Answering(AddressOf users.mnuItemDeleteUser.PerformClick, DialogResult.Yes)
                Assert.Equal("Anna", ConfigLines()(0))
                Assert.Equal("User - Anna", AppForms.frmMain.btnUser.Text)
                AppForms.frmMain.btnStats.PerformClick()
                ' The statistics for Anna show zero questions taken, with a blank line between the
                ' user line and the totals.
                Assert.Contains("User: Anna" & vbNewLine & vbNewLine & "Questions taken: 0", AppForms.frmStats.txtStatsUserFile.Text)

                ' With one user left, deleting shows "Error" and removes nothing.
                Assert.Equal({"Error"}, Answering(AddressOf users.mnuItemDeleteUser.PerformClick, DialogResult.OK))
                Assert.Equal(1L, UserCount())
            End Sub)
    End Sub

End Class
