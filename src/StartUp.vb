' Starts the program by recording the executable's folder and seeding the random generator, then
' shows the main form and loads config and user names behind a splash screen. A config setting
' then picks which form runs the message loop.
Imports System.IO

Module StartUp

    Sub Main(ByVal sArgs() As String)
        AppDir = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Randomize()

        My.Forms.frmMain.Show()

        SetStartUp()


        ' This check must come after SetStartUp, which is where the config is loaded.
        If Config.UsersScreenStartUp Then
            Application.Run(My.Forms.frmUsers)
        Else
            Application.Run(My.Forms.frmMain)
        End If

    End Sub

    Sub SetStartUp(Optional ByVal ConfigReload As Boolean = False)
        Loading = True
        ' A reload only toggles Loading and loads nothing.
        If ConfigReload = False Then
            My.Forms.frmFahrschule.Visible = False
            My.Forms.frmSplash.Show()
            My.Forms.frmSplash.lblSplash.Text = "Loading..."
            Application.DoEvents()
            ' Two matches the two increments made after the config and user-name steps.
            My.Forms.frmSplash.pgbAll.Maximum = 2
            My.Forms.frmSplash.pgbAll.Value = 0

            My.Forms.frmSplash.pgbPart.Value = 0
            My.Forms.frmSplash.lblSplash.Text = "Loading Config..."
            Application.DoEvents()
            ' A reload on another catalogue must not show the questions read from the last one.
            Array.Clear(AllQuestions, 0, AllQuestions.Length)
            LoadConfig()
            My.Forms.frmSplash.pgbAll.Value += 1
            My.Forms.frmSplash.lblSplash.Text = "Loading Usernames..."
            Application.DoEvents()
            LoadUserNames()
            My.Forms.frmSplash.pgbAll.Value += 1

            My.Forms.frmSplash.Visible = False
        End If
        Loading = False
    End Sub

End Module
