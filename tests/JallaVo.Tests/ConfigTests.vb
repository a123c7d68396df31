Imports System.IO

''' <summary>
''' Opens the settings through the main menu so its lists are filled as the program fills them, then
''' checks that Save writes both config.cfg and the user's row.
''' </summary>
Public Class ConfigTests

    <Fact>
    Sub SaveStoresClassAndStartupChoiceWhichTheNextStartShows()
        Run(Sub()
                Dim settings As frmConfig = AppForms.frmConfig
                AppForms.frmMain.btnConfig.PerformClick()
                Assert.Equal({"B", "A"}, settings.cmbUserClass.Items.Cast(Of String)())
                Assert.False(settings.chkUserShowStartup.Checked)
                settings.cmbUserClass.Text = "A"
                settings.chkUserShowStartup.Checked = True
                settings.mnuItemSave.PerformClick()
                ' The first line is the current user and the second the startup choice.
                Assert.Equal({"Learner", "showUsers"}, File.ReadAllLines(Path.Combine(AppDir, "config.cfg")))
                Assert.Equal("A", Scalar("Stats.sdf", "SELECT UserClass FROM Users WHERE ID = 1"))

                ' Disposing makes My.Forms build a new frmConfig on the next access, so the checks
                ' below read what SetStartUp loads, not the controls set above.
                settings.Dispose()
                SetStartUp()
                Assert.True(AppForms.frmConfig.chkUserShowStartup.Checked)
                Assert.Equal("A", AppForms.frmConfig.cmbUserClass.Text)
            End Sub)
    End Sub

    <Fact>
    Sub AnotherCatalogueShowsItsInformationAndSaveReloadsOnIt()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                ' Question 1 is loaded from the sample catalogue first, so the later load of the
                ' same number must come from the new file.
                Answering(AddressOf screen.MenuLoadQuestion.PerformClick, "1")
                screen.MenuExit.PerformClick()

                File.Copy(Path.Combine(AppDir, "Catalogs", "Sample.sdf"), Path.Combine(AppDir, "Catalogs", "Other.sdf"))
                Scalar("Catalogs/Other.sdf", "UPDATE Config SET ""Option"" = 'Other Catalogue' WHERE ConfigName = 'QuestionsName'")
                ' The classes are one ";"-separated text, which the settings form splits into "C"
                ' and then "B".
                Scalar("Catalogs/Other.sdf", "UPDATE Config SET ""Option"" = 'C;B' WHERE ConfigName = 'Classes'")
                ' SQLite's "||" joins the texts, so every question now starts with "Other ".
                Scalar("Catalogs/Other.sdf", "UPDATE Questions SET Question = 'Other ' || Question")
                SetStartUp()

                Dim settings As frmConfig = AppForms.frmConfig
                AppForms.frmMain.btnConfig.PerformClick()
                settings.cmbUserDatabase.SelectedItem = "Other.sdf"
                Assert.StartsWith("Other Catalogue", settings.txtUserDatabaseInfo.Text)
                Assert.Equal({"C", "B"}, settings.cmbUserClass.Items.Cast(Of String)())

                Assert.Equal({"Restart!"}, Answering(AddressOf settings.mnuItemSave.PerformClick, DialogResult.OK))
                Assert.Equal("Other Catalogue", CurrentDatabase.QuestionsName)
                Assert.Equal("Other.sdf", Scalar("Stats.sdf", "SELECT CurrentQuestionFile FROM Users WHERE ID = 1"))
                ' Ten is 8 per-question rows plus the GlobalStats and QuestionPackStats rows, the
                ' same split that StartTests counts for Sample.sdf, now written for Other.sdf.
                Assert.Equal(10L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats WHERE QuestionFile = 'Other.sdf'"))

                AppForms.frmMain.btnTraining.PerformClick()
                Answering(AddressOf screen.MenuLoadQuestion.PerformClick, "1")
                Assert.StartsWith("1. Other ", screen.lblQuestion.Text)
            End Sub)
    End Sub

    <Fact>
    Sub CancelClosesAndTheDonateLinkShowsItsMessage()
        Run(Sub()
                Dim settings As frmConfig = AppForms.frmConfig
                AppForms.frmMain.btnConfig.PerformClick()
                ' The label has no PerformClick, so OnClick is raised directly, and OK answers the
                ' message so the call returns.
                Assert.Equal({"Donation"}, Answering(Sub() Raise(settings.lblDonateClick, "OnClick", EventArgs.Empty), DialogResult.OK))
                settings.mnuItemCancel.PerformClick()
                Assert.False(settings.Visible)
                Assert.True(AppForms.frmMain.Visible)
            End Sub)
    End Sub

End Class
