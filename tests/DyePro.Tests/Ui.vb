Imports System.Data.SqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user would: starts the database afresh, signs in, and answers the
''' windows that open while an action runs (message boxes and modal dialogs).
''' </summary>
Friend Module Ui

    ''' <summary>The texts of the message boxes answered so far.</summary>
    Friend Messages As New List(Of String)

    Private ReadOnly pending As New Stack(Of Queue(Of Action(Of Form)))
    Private ReadOnly seen As New HashSet(Of Form)
    Private failure As Exception

    ''' <summary>Runs the program's script, which starts the database afresh, then signs in as admin.</summary>
    Friend Sub Start()
        cnnstr = DyePro.My.MySettings.Default.cnnstring
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(dir, "src", "DyePro.sql"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Sql(IO.File.ReadAllText(IO.Path.Combine(dir, "src", "DyePro.sql")))
        SignIn("admin")
        Messages.Clear()
    End Sub

    ''' <summary>Fills the users table of a new DBset with the user's row, as Main does.</summary>
    Friend Sub SignIn(ByVal user As String)
        DBset = New DataSet
        Using da As New SqlDataAdapter("select * from users where UserName=@UserName", cnnstr)
            da.SelectCommand.Parameters.AddWithValue("@UserName", user)
            da.Fill(DBset, "users")
        End Using
    End Sub

    ''' <summary>Runs a statement with parameters @p0, @p1 ... and returns its first value.</summary>
    Friend Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using cnn As New SqlConnection(cnnstr), cmd As New SqlCommand(text, cnn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cnn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Stores a sheet made from recipe 1 (colour C1001, customer 华丰纺织) and returns its ProcId.</summary>
    Friend Function AddSheet(ByVal category As Integer, ByVal formNo As String, ByVal day As Date, Optional ByVal prodName As Object = Nothing) As Integer
        Return CInt(Sql("insert into DP_Process (FormCategory, FormNo, ProcDate, ColorNo, CusId, MatCode, MatName, ProdName) " &
                        "select @p0, @p1, @p2, ColorNo, CusId, MatCode, MatName, @p3 from DP_Process where ProcId=1; select scope_identity()",
                        category, formNo, day, If(prodName, DBNull.Value)))
    End Function

    ''' <summary>Stores such a sheet, dated today, with a copy of recipe 1's four detail lines.</summary>
    Friend Function AddSheetWithLines(ByVal category As Integer, ByVal formNo As String, Optional ByVal prodName As Object = Nothing) As Integer
        Dim id As Integer = AddSheet(category, formNo, Today, prodName)
        Sql("insert into DP_ProcessDetail (ProcId, StepName, DyeName, Dosage, Unit) select @p0, StepName, DyeName, Dosage, Unit from DP_ProcessDetail where ProcId=1 order by ID", id)
        Return id
    End Function

    ''' <summary>
    ''' Runs the action; each window that opens on this thread meanwhile goes to the next handler.
    ''' A window with no handler left is closed and fails the test, as does a handler not used.
    ''' </summary>
    Friend Sub Answer(ByVal action As Action, ByVal ParamArray handlers() As Action(Of Form))
        ' A timer of its own: Mono does not tick a timer again while its handler runs.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
        If pending.Count = 0 Then failure = Nothing
        seen.UnionWith(Application.OpenForms.Cast(Of Form))
        pending.Push(New Queue(Of Action(Of Form))(handlers))
        Try
            action()
        Finally
            Dim left As Integer = pending.Pop().Count
            timer.Dispose()
            ' Closed windows are let go, so that they become garbage as in the program.
            If pending.Count = 0 Then seen.Clear()
            If failure IsNot Nothing Then Throw New Exception("A window's handler failed", failure)
            Assert.True(left = 0, left & " expected window(s) did not open")
        End Try
    End Sub

    ' Only the newest window is answered: one whose Load shows another is visible already.
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(w) Not w.InvokeRequired AndAlso w.Visible AndAlso Not seen.Contains(w))
        If f Is Nothing Then Exit Sub
        If pending.Count = 0 OrElse pending.Peek().Count = 0 Then
            If Not f.Modal Then Exit Sub
            failure = If(failure, New Exception("Unexpected window: " & f.Text & " " & MessageOf(f)))
            seen.Add(f)
            f.Close()
            Exit Sub
        End If
        seen.Add(f)
        Try
            pending.Peek().Dequeue()(f)
        Catch ex As Exception
            failure = If(failure, ex)
            f.Close()
        End Try
    End Sub

    Private Function MessageOf(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, "", CStr(field.GetValue(f)))
    End Function

    ''' <summary>Answers a message box with the button of that text ("OK", "Yes", "No"), keeping its message.</summary>
    Friend Function Reply(ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Messages.Add(MessageOf(f))
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
               End Sub
    End Function

    ''' <summary>Hands a window of type T to the steps.</summary>
    Friend Function [On](Of T As Form)(ByVal steps As Action(Of T)) As Action(Of Form)
        Return Sub(f) steps(Assert.IsType(Of T)(f))
    End Function

    ''' <summary>Opens the sheet list as Main does and waits for the timer's first search.</summary>
    Friend Function OpenList() As DyePro.ProcessFrm
        Dim f As New DyePro.ProcessFrm
        f.Show()
        WaitFor(Function() f.Label5.Text.StartsWith("查询完成"))
        Return f
    End Function

    ''' <summary>Lets the forms work until the condition holds (20 seconds at most).</summary>
    Friend Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until condition()
            Assert.True(Now < until, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

End Module
