''' <summary>
''' Drives the screens behind the main menu: statistics, licence plates and about, and checks how
''' the main, question and splash forms lay themselves out after a resize. Each test starts on a
''' fresh data copy through Run, clicks the menu's buttons, and raises other events through Raise.
''' The layout checks pin exact bounds for given client sizes, so a change to the resize code must
''' keep those numbers.
''' </summary>
Public Class MenuFormsTests

    <Fact>
    Sub StatisticsShowTheUsersTotalsForCatalogueAndTests()
        Run(Sub()
                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                ' Clicking all three boxes is a wrong answer for the first training question, as
                ' the totals below expect: one taken, none right, one wrong.
                Raise(screen.txtAnswer1, "OnClick", EventArgs.Empty)
                Raise(screen.txtAnswer2, "OnClick", EventArgs.Empty)
                Raise(screen.txtAnswer3, "OnClick", EventArgs.Empty)
                screen.MenuOK.PerformClick()
                screen.MenuExit.PerformClick()

                AppForms.frmMain.btnStats.PerformClick()
                Dim text As String = AppForms.frmStats.txtStatsUserFile.Text
                Assert.Contains("User: Learner", text)
                Assert.Contains("Questions taken: 1" & vbNewLine & "Questions right: 0" & vbNewLine & "Questions wrong: 1", text)
                Assert.Contains("Questionpacks taken: 0", text)
                Assert.True(AppForms.frmStats.Visible)

                ' Emptying Stats and clicking again shows that the window builds its text anew on
                ' each opening instead of keeping the first.
                Scalar("Stats.sdf", "DELETE FROM Stats")
                AppForms.frmMain.btnStats.PerformClick()
                Assert.Contains("Questions taken: 0", AppForms.frmStats.txtStatsUserFile.Text)
            End Sub)
    End Sub

    <Fact>
    Sub LicencePlatesListWhatStartsWithTheTypedText()
        Run(Sub()
                Dim plates As frmPlates = AppForms.frmPlates
                AppForms.frmMain.btnPlates.PerformClick()
                plates.txtSearchPlates.Text = "B"
                Raise(plates.txtSearchPlates, "OnKeyUp", New KeyEventArgs(Keys.B))
                Dim found As String = "B - Berlin" & vbNewLine & "BI - Bielefeld" & vbNewLine & "BN - Bonn" & vbNewLine & "HB - Bremen" & vbNewLine
                Assert.Equal(found, plates.txtPlateShow.Text)

                plates.txtSearchPlates.Text = ""
                Raise(plates.txtSearchPlates, "OnKeyUp", New KeyEventArgs(Keys.Back))
                Assert.Equal(found, plates.txtPlateShow.Text)
            End Sub)
    End Sub

    <Fact>
    Sub AboutTypesItsTextAndXClosesIt()
        Run(Sub()
                Dim about As frmAbout = AppForms.frmAbout
                AppForms.frmMain.btnAbout.PerformClick()
                Assert.True(about.tmrTyping.Enabled)
                ' The ticks are raised by hand, five of them, so the typing advances without
                ' waiting on the timer.
                For tick As Integer = 1 To 5
                    Raise(about.tmrTyping, "OnTick", EventArgs.Empty)
                Next
                Assert.True(about.CurrentAboutPosition > 1)
                Dim typed As Bitmap = CType(about.picScreen.Image, Bitmap)
                ' Typed text is found by any pixel in the top 20 rows whose green part is over
                ' 100.
                Assert.Contains(Enumerable.Range(0, typed.Width), Function(x) Enumerable.Range(0, 20).Any(Function(y) typed.GetPixel(x, y).G > 100))

                about.btnClose.PerformClick()
                Assert.False(about.Visible)
                Assert.False(about.tmrTyping.Enabled)
            End Sub)
    End Sub

    <Fact>
    Sub MainMenuQuestionScreenAndSplashLayThemselvesOutWhenResized()
        Run(Sub()
                Dim main As frmMain = AppForms.frmMain
                Dim buttons() As Button = {main.btnPrüfung, main.btnTraining, main.btnPlates, main.btnStats, main.btnUser, main.btnConfig, main.btnAbout}
                For Each b As Button In buttons
                    Assert.True(main.ClientRectangle.Contains(b.Bounds), b.Name)
                Next
                main.ClientSize = New Size(300, 400)
                ' With a 300 by 400 client, button i sits 8 from the left, is 285 wide and 50
                ' high, and has its top at 6*(i+1)+50*i: 6 for the first, 62 for the second, 342
                ' for the seventh, whose bottom at 392 still fits.
                For i As Integer = 0 To 6
                    Assert.Equal(New Rectangle(8, 6 * (i + 1) + 50 * i, 285, 50), buttons(i).Bounds)
                Next

                Dim screen As frmFahrschule = AppForms.frmFahrschule
                AppForms.frmMain.btnTraining.PerformClick()
                Assert.True(screen.ClientRectangle.Contains(screen.fraAnswers.Bounds))
                Assert.Equal(screen.ClientSize.Width, screen.txtAnswer3.Width)
                screen.ClientSize = New Size(400, 300)
                ' Since 80 + 240 + 80 = 400, the picture is centred in the new width, while its
                ' top stays where it was.
                Assert.Equal(New Rectangle(80, screen.pcbPic.Top, 240, 153), screen.pcbPic.Bounds)
                Assert.Equal(400, screen.txtAnswer3.Width)

                Dim splash As frmSplash = AppForms.frmSplash
                Assert.True(splash.ClientRectangle.Contains(splash.pgbPart.Bounds))
                splash.WindowState = FormWindowState.Normal
                splash.Show()
                splash.ClientSize = New Size(300, 400)
                ' The part bar sits 3 from the left and from the bottom and is 300 - 2*3 = 294
                ' wide; the whole bar and then the label stack above it, with a gap of 3 between
                ' each.
                Assert.Equal(New Rectangle(3, 400 - splash.pgbPart.Height - 3, 294, splash.pgbPart.Height), splash.pgbPart.Bounds)
                Assert.Equal(splash.pgbPart.Top - splash.pgbAll.Height - 3, splash.pgbAll.Top)
                Assert.Equal(splash.pgbAll.Top - splash.lblSplash.Height - 3, splash.lblSplash.Top)
            End Sub)
    End Sub

End Class
