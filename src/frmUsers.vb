' Manages the users kept in the Users table of the SQL Server Compact file Stats.sdf in AppDir:
' adding, renaming and deleting users and choosing the current one. Each database step opens its
' own connection and closes it again, and a SELECT checks for a duplicate or missing name before
' anything is written. After a change, the name goes into Config.CurrentUser, is saved with
' SaveTXTConfig, and the list is refreshed with LoadUserNames. The add, delete and OK handlers
' then call SetStartUp. Closing the form only hides it and shows frmMain, so the same instance is
' reused.
Imports System.Data.SqlServerCe

Public Class frmUsers

    ''' <summary>
    ''' Setting e.Cancel stops the form from being disposed, so the next time it is shown it is the
    ''' same instance with its list still in place.
    ''' </summary>
    Private Sub frmUsers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        frmMain.Show()
        Me.Visible = False
        e.Cancel = True
    End Sub

    Private Sub mnuUsersNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNewUser.Click
        Dim Username As String
        Dim DatabaseFileName As String
        Dim DatabaseConnection As SqlCeConnection
        Dim DatabaseCommand As SqlCeCommand
        Dim CheckStatement As String
        Dim InsertStatement As String

        ' InputBox returns "" on Cancel, so cancelling falls through to the empty-name check
        ' below.
        Username = InputBox("Type in a desired Username without Quotes('')", "New User")
        ' Single quotes are removed, so a name typed with a quote loses it, and a name made only
        ' of quotes ends up empty and is rejected.
        Username = Replace(Username, "'", "")

        If Username = "" Then
            MsgBox("Please Type in a Valid Username", , "Error")
            Exit Sub
        End If

        DatabaseConnection = Nothing
        DatabaseFileName = AppDir & "\Stats.sdf"
        DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
        DatabaseConnection.Open()
        CheckStatement = "SELECT Username FROM Users WHERE Username = @Username"
        DatabaseCommand = New SqlCeCommand(CheckStatement, DatabaseConnection)
        DatabaseCommand.Parameters.AddWithValue("@Username", Username)
        ' Username also serves as the result flag: if the lookup returns the same name, Username
        ' is blanked, and the check below reports it as already in use.
        If DatabaseCommand.ExecuteScalar = Username Then Username = ""
        DatabaseConnection.Close()
        'Username already used ?
        If Username = "" Then
            MsgBox("Username already in use", , "Error")
            Exit Sub
        End If
        'Add new user
        DatabaseConnection = Nothing
        DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
        DatabaseConnection.Open()
        ' The new user is stored with the class and question file from the current Config, and
        ' If(..., "") passes "" when either field is still Nothing.
        InsertStatement = "INSERT INTO Users (Username, UserClass, CurrentQuestionFile) VALUES (@Username, @UserClass, @CurrentQuestionFile)"
        DatabaseCommand = New SqlCeCommand(InsertStatement, DatabaseConnection)
        DatabaseCommand.Parameters.AddWithValue("@Username", Username)
        DatabaseCommand.Parameters.AddWithValue("@UserClass", If(Config.UserClass, ""))
        DatabaseCommand.Parameters.AddWithValue("@CurrentQuestionFile", If(Config.QuestionFileName, ""))
        DatabaseCommand.ExecuteNonQuery()
        DatabaseConnection.Close()
        'Save CurrentUSer
        Config.CurrentUser = Username
        SaveTXTConfig()
        LoadUserNames()
        MsgBox("Belbeno's DLT is restarted now!", , "Restart!")
        SetStartUp(False)
    End Sub

    Private Sub mnuUsersDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDeleteUser.Click
        Dim DatabaseConnection As SqlCeConnection
        Dim DatabaseCommand As SqlCeCommand
        Dim DatabaseFileName As String
        Dim DatabaseStatement As String
        Dim UserID As Object

        ' Deletion runs only while more than one user is listed, so this handler never removes the
        ' last one.
        If lstUsers.Items.Count > 1 Then
            DatabaseConnection = Nothing
            DatabaseFileName = AppDir & "\Stats.sdf"
            ' lstUsers.Text is both the name shown for confirmation and the key used for the ID
            ' lookup and the Users delete.
            If MsgBox("Do you really want to delete '" & lstUsers.Text & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
                DatabaseConnection.Open()
                DatabaseStatement = "SELECT * FROM Users WHERE Username = @Username"
                DatabaseCommand = New SqlCeCommand(DatabaseStatement, DatabaseConnection)
                DatabaseCommand.Parameters.AddWithValue("@Username", lstUsers.Text)
                ' With SELECT *, ExecuteScalar returns the first column of the first matching row,
                ' and that value is used as the user ID for the Stats delete.
                UserID = DatabaseCommand.ExecuteScalar
                ' The user's Stats rows are deleted before the Users row, and both deletes use the
                ' same open connection.
                DatabaseStatement = "DELETE FROM Stats WHERE UserID = @UserID"
                DatabaseCommand = New SqlCeCommand(DatabaseStatement, DatabaseConnection)
                DatabaseCommand.Parameters.AddWithValue("@UserID", If(CStr(UserID), ""))
                DatabaseCommand.ExecuteNonQuery()
                DatabaseCommand.Dispose()
                DatabaseStatement = "DELETE FROM Users WHERE Username = @Username"
                DatabaseCommand = New SqlCeCommand(DatabaseStatement, DatabaseConnection)
                DatabaseCommand.Parameters.AddWithValue("@Username", lstUsers.Text)
                DatabaseCommand.ExecuteNonQuery()
                DatabaseCommand.Dispose()
                DatabaseConnection.Close()
                LoadUserNames()
                ' A deleted current user gives way to the user that the list now selects.
                If CStr(lstUsers.SelectedItem) <> Config.CurrentUser Then
                    Config.CurrentUser = CStr(lstUsers.SelectedItem)
                    SaveTXTConfig()
                    SetStartUp()
                End If
            End If
        Else
            MsgBox("You cannot delete the last user! Just add a new one then try to delete it again!", , "Error")
        End If
    End Sub

    Private Sub MenuItemOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemOK.Click
        ' OK makes the highlighted name the current user, saves it, applies it with SetStartUp and
        ' hides the form instead of closing it.
        Config.CurrentUser = CStr(lstUsers.SelectedItem)
        SaveTXTConfig()
        SetStartUp()
        Me.Visible = False
    End Sub

    Private Sub MenuItemEditUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditUser.Click
        Dim Username As String = CStr(lstUsers.SelectedItem)
        Dim newUsername As String
        Dim DatabaseFileName As String
        Dim DatabaseConnection As SqlCeConnection
        Dim DatabaseCommand As SqlCeCommand
        Dim CheckStatement As String
        Dim InsertStatement As String

        'Checks if old Username Exists
        DatabaseFileName = AppDir & "\Stats.sdf"
        DatabaseConnection = Nothing
        DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
        DatabaseConnection.Open()
        CheckStatement = "SELECT Username FROM Users WHERE Username = @Username"
        DatabaseCommand = New SqlCeCommand(CheckStatement, DatabaseConnection)
        DatabaseCommand.Parameters.AddWithValue("@Username", If(Username, ""))
        ' The old name is blanked unless the lookup returns exactly that name, so a name that is
        ' not in Users stops the edit with "Username Error".
        If DatabaseCommand.ExecuteScalar <> Username Then Username = ""
        DatabaseConnection.Close()

        If Username = "" Then
            MsgBox("Username Error", , "Error")
            Exit Sub
        End If

        ' The prompt is prefilled with the old name, Cancel returns "" and is rejected below, and
        ' quotes are removed the same way as when adding a user.
        newUsername = InputBox("Type in a desired Username without Quotes('')", "Edit User", Username)
        newUsername = Replace(newUsername, "'", "")

        If newUsername = "" Then
            MsgBox("Please Type in a Valid Username", , "Error")
            Exit Sub
        End If

        DatabaseConnection = Nothing
        DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
        DatabaseConnection.Open()
        CheckStatement = "SELECT Username FROM Users WHERE Username = @Username"
        DatabaseCommand = New SqlCeCommand(CheckStatement, DatabaseConnection)
        DatabaseCommand.Parameters.AddWithValue("@Username", newUsername)
        ' This is the same blanking check used when adding, so any existing row counts as taken.
        ' Even the unchanged old name does: accepting the prefilled name as it is reports
        ' "Username already in use".
        If DatabaseCommand.ExecuteScalar = newUsername Then newUsername = ""
        DatabaseConnection.Close()
        'Username already used?
        If newUsername = "" Then
            MsgBox("Username already in use", , "Error")
            Exit Sub
        End If
        'Edit Username
        DatabaseConnection = Nothing
        DatabaseConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DatabaseFileName & ";")
        DatabaseConnection.Open()
        ' Only the Username column changes, and the Stats rows, which the delete handler finds by
        ' user ID, are not touched here.
        InsertStatement = "UPDATE Users SET Username = @NewUsername WHERE Username = @Username"
        DatabaseCommand = New SqlCeCommand(InsertStatement, DatabaseConnection)
        DatabaseCommand.Parameters.AddWithValue("@NewUsername", newUsername)
        DatabaseCommand.Parameters.AddWithValue("@Username", Username)
        DatabaseCommand.ExecuteNonQuery()
        DatabaseConnection.Close()
        'Save CurrentUSer
        If Config.CurrentUser = Username Then Config.CurrentUser = newUsername
        SaveTXTConfig()
        LoadUserNames()
    End Sub
End Class
