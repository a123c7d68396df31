Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test as the program runs: on a thread of its own, where My.Forms makes new forms, with
''' a fresh copy of the built data as AppDir, loaded by SetStartUp.
''' </summary>
Module Helpers

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(
            Sub()
                Try
                    AppDir = CopyData()
                    Config = New MyConfig()
                    AppForms.frmMain.Show()
                    SetStartUp()
                    body()
                Catch ex As Exception
                    failure = ex
                Finally
                    For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        openForm.Dispose()
                    Next
                    Directory.Delete(AppDir, True)
                End Try
            End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.IsBackground = True
        worker.Start()
        If Not worker.Join(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The test did not end.")
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' The program's forms on this thread, as its own code reaches them.
    ''' </summary>
    ReadOnly Property AppForms As Global.JallaVo.My.MyProject.MyForms
        Get
            Return Global.JallaVo.My.Forms
        End Get
    End Property

    Function CopyData() As String
        Dim source As String = AppDomain.CurrentDomain.BaseDirectory
        Dim target As String = Path.Combine(Path.GetTempPath(), "JallaVo.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(target, "Catalogs"))
        For Each name As String In {"config.cfg", "Stats.sdf", "dummy.jpg", "Catalogs/Sample.sdf"}
            File.Copy(Path.Combine(source, name), Path.Combine(target, name))
        Next
        Return target
    End Function

    ''' <summary>
    ''' The first value that the SQL gives from a database in AppDir, such as "Stats.sdf".
    ''' </summary>
    Function Scalar(ByVal database As String, ByVal sql As String) As Object
        Dim connection As New SqlCeConnection("Data Source=" & Path.Combine(AppDir, database))
        connection.Open()
        Dim result As Object = New SqlCeCommand(sql, connection).ExecuteScalar()
        connection.Close()
        Return result
    End Function

    ''' <summary>
    ''' Raises a control's or timer's event through its protected On... method, as a click, a key or
    ''' a tick does.
    ''' </summary>
    Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal args As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Runs the action and answers each modal dialog that it opens with the next reply: a text is
    ''' typed into an InputBox and confirmed, a DialogResult closes a message; a dialog past the
    ''' replies is cancelled. Gives the dialogs' titles.
    ''' </summary>
    Function Answering(ByVal action As Action, ByVal ParamArray replies() As Object) As List(Of String)
        Dim titles As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim ticker As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                titles.Add(dialog.Text)
                Dim reply As Object = If(titles.Count > replies.Length, DialogResult.Cancel, replies(titles.Count - 1))
                If TypeOf reply Is String Then
                    dialog.Controls.OfType(Of TextBox)().First().Text = CStr(reply)
                    reply = DialogResult.OK
                End If
                dialog.DialogResult = CType(reply, DialogResult)
            End Sub
        ticker.Start()
        action()
        ticker.Stop()
        Return titles
    End Function

End Module
