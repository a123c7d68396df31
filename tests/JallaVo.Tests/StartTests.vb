Imports System.IO

Public Class StartTests

    <Fact>
    Sub StartLoadsUserCatalogueAndEmptyStatistics()
        Run(Sub()
                Assert.Equal("Learner", Config.CurrentUser)
                Assert.Equal("B", Config.UserClass)
                Assert.Equal("Sample.sdf", Config.QuestionFileName)
                Assert.Equal("Sample Catalogue", CurrentDatabase.QuestionsName)
                Assert.Equal({"B", "A"}, ClassList)
                ' Eight rows have no QuestionCat and are the per-question rows; two more are the
                ' GlobalStats and QuestionPackStats rows.
                Assert.Equal(8L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats WHERE QuestionCat IS NULL"))
                Assert.Equal(2L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats WHERE QuestionCat IN ('GlobalStats', 'QuestionPackStats')"))
                Assert.Equal("User - Learner", AppForms.frmMain.btnUser.Text)
            End Sub)
    End Sub

    <Fact>
    Sub StartOnAnEmptyCatalogueAndAUserListWithoutStats()
        Run(Sub()
                Scalar("Catalogs/Sample.sdf", "DELETE FROM Questions")
                Scalar("Stats.sdf", "DELETE FROM Stats")
                SetStartUp()
                ' With no questions left, MaxDataSet is 0 and the restart writes only the two
                ' summary rows.
                Assert.Equal(0, Config.MaxDataSet)
                Assert.Equal(2L, Scalar("Stats.sdf", "SELECT COUNT(*) FROM Stats"))

                ' Without Stats.sdf the connection cannot open, because it refuses a missing file;
                ' LoadUserNames must still return, leave an empty list and keep the main button as
                ' it was.
                File.Delete(Path.Combine(AppDir, "Stats.sdf"))
                LoadUserNames()
                Assert.Empty(AppForms.frmUsers.lstUsers.Items)
                Assert.Equal("User - Learner", AppForms.frmMain.btnUser.Text)
            End Sub)
    End Sub

End Class
