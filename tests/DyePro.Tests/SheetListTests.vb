Imports DyePro

''' <summary>The start and the sheet list ProcessFrm: search, tint, delete, close.</summary>
Public Class SheetListTests

    ''' <summary>
    ''' Sets the kind, customer and text filters, searches, and returns the status label, which
    ''' reports the number of rows found.
    ''' </summary>
    Private Shared Function Search(ByVal f As ProcessFrm, ByVal kind As RadioButton, Optional ByVal cus As String = "", Optional ByVal text As String = "") As String
        kind.Checked = True
        f.txt_cus.Text = cus
        f.txt_searchstr.Text = text
        f.btn_search.PerformClick()
        Return f.Label5.Text
    End Function

    <Fact>
    Public Sub MainSignsInAndTheTimerRunsTheFirstSearch()
        Start()
        AddSheet(1, "26120001", Today)
        ' A fresh DataSet means Main must load the signed-in user "admin" itself.
        DBset = New DataSet
        Dim shown As String = Nothing
        Answer(Sub() MainModule.Main({"admin"}),
               [On](Of ProcessFrm)(Sub(f)
                                       ' The first search runs from a timer after the window
                                       ' shows, so the test waits for the status text before
                                       ' reading.
                                       WaitFor(Function() f.Label5.Text.StartsWith("查询完成"))
                                       shown = f.Label5.Text & f.Grid1.Rows(0).Cells(1).Value
                                       f.btn_close.PerformClick()
                                   End Sub))
        Assert.Equal("查询完成，共找到 1 条记录。26120001", shown)
        ' Opening, the timer's search and closing each write one log row.
        Assert.Equal(CLng(3), CLng(Sql("select count(*) from DP_Log where UserName=N'admin' and FormName=N'工艺单管理' and Operation in (N'打开', N'查询', N'关闭')")))
    End Sub

    <Fact>
    Public Sub AnUnknownUserGetsAMessageInsteadOfTheList()
        Start()
        DBset = New DataSet
        Answer(Sub() MainModule.Main({"nobody"}), Reply("OK"))
        ' An unknown user gets only this message; no list window is opened.
        Assert.Equal("用户不存在，请在命令行中给出用户名", Messages.Single())
    End Sub

    <Fact>
    Public Sub SearchFiltersByDateKindCustomerAndText()
        Start()
        AddSheet(1, "26120001", Today, "汗布T恤")
        AddSheet(2, "26120002", Today)
        ' The third sheet is 40 days old and belongs to customer 2, so the default date filter
        ' leaves it out.
        Dim other As Integer = AddSheet(1, "26100001", Today.AddDays(-40))
        Sql("update DP_Process set CusId=2 where ProcId=@p0", other)
        Using f As ProcessFrm = OpenList()
            ' RadioButton1 finds only the kind-1 sheet from today; RadioButton2 finds only the
            ' repair sheet.
            Assert.Equal("查询完成，共找到 1 条记录。", Search(f, f.RadioButton1))
            Assert.Equal("查询完成，共找到 1 条记录。", Search(f, f.RadioButton2))
            Assert.Equal("查询完成，共找到 2 条记录。", Search(f, f.RadioButton3))
            f.DateTimePicker1.Value = Today.AddDays(-60)
            ' With the start date 60 days back, the old kind-1 sheet is also found.
            Assert.Equal("查询完成，共找到 2 条记录。", Search(f, f.RadioButton1))
            ' The customer filter leaves only the old sheet, which belongs to customer 2.
            Assert.Equal("查询完成，共找到 1 条记录。", Search(f, f.RadioButton3, "永兴"))
            Assert.Equal("26100001", f.Grid1.Rows(0).Cells(1).Value)
            ' The text may run from one field into the next, and its case does not matter.
            Assert.Equal("查询完成，共找到 1 条记录。", Search(f, f.RadioButton3, "", "01汗布t"))
            Assert.Equal("26120001", f.Grid1.Rows(0).Cells(1).Value)
            Assert.Equal("查询完成，共找到 0 条记录。", Search(f, f.RadioButton3, "", "无此内容"))
            ' Recipes (配方) are listed under 全部 too, named by their kind.
            f.DateTimePicker1.Value = #8/1/2026#
            Search(f, f.RadioButton3)
            ' Three recipes come first, then the two sheets and the repair sheet.
            Assert.Equal({"配方", "配方", "配方", "工艺单", "工艺单", "加修单"}, f.Grid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("col_FormName").Value)))
            ' A search the database cannot answer fails, and its wait window still closes.
            f.ProcessTableAdapter.Connection.ConnectionString = "Data Source=127.0.0.1,1;Connect Timeout=2"
            Assert.ThrowsAny(Of SqlClient.SqlException)(Sub() f.btn_search.PerformClick())
            ' No open window belongs to another thread, so the wait window is gone after the
            ' failure.
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(w) w.InvokeRequired)
        End Using
    End Sub

    <Fact>
    Public Sub RepairSheetsAreTinted()
        Start()
        AddSheet(1, "26120001", Today)
        AddSheet(2, "26120002", Today)
        Using f As ProcessFrm = OpenList()
            Search(f, f.RadioButton3)
            f.Grid1.Refresh()
            ' Only the repair sheet, row 1, gets the tint; Refresh makes the grid repaint so it
            ' can be applied.
            WaitFor(Function() f.Grid1.Rows(1).DefaultCellStyle.BackColor = Color.FromArgb(250, 250, 230))
            Assert.True(f.Grid1.Rows(0).DefaultCellStyle.BackColor.IsEmpty)
        End Using
    End Sub

    Private Shared Function Stored(ByVal id As Integer) As String
        ' Counts sheet rows and detail rows for the id, as in "1/4".
        Return Sql("select count(*) from DP_Process where ProcId=@p0", id) & "/" & Sql("select count(*) from DP_ProcessDetail where ProcId=@p0", id)
    End Function

    <Fact>
    Public Sub DeleteRemovesTheSheetAndItsLinesOnlyWhenConfirmed()
        Start()
        Dim id As Integer = AddSheetWithLines(1, "26120001")
        Using f As ProcessFrm = OpenList()
            ' Answering No keeps the sheet and its four lines in the database and in the grid.
            Answer(Sub() f.btn_del.PerformClick(), Reply("No"))
            Assert.Equal("1/4", Stored(id))
            Assert.Equal(1, f.Grid1.Rows.Count)
            Answer(Sub() f.btn_del.PerformClick(), Reply("Yes"))
            Assert.Equal("单号：26120001" & vbCr & "确实要删除这张单吗？", Messages(0))
            Assert.Equal("0/0", Stored(id))
            Assert.Equal(0, f.Grid1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AFailedDeleteRollsBackAndKeepsTheRow()
        Start()
        Dim id As Integer = AddSheetWithLines(1, "26120001")
        ' Another table's reference makes the second delete fail after the lines are gone.
        Sql("create table DP_Hold (ProcId int references DP_Process (ProcId)); insert into DP_Hold values (@p0)", id)
        Try
            Using f As ProcessFrm = OpenList()
                Answer(Sub() f.btn_del.PerformClick(), Reply("Yes"), Reply("OK"))
                ' Messages(0) is the confirmation; Messages(1) is the failure report.
                Assert.StartsWith("删除失败" & vbCr, Messages(1))
                ' The rollback restores the four lines as well.
                Assert.Equal("1/4", Stored(id))
                Assert.Equal(1, f.Grid1.Rows.Count)
            End Using
        Finally
            ' The table is dropped even when an assertion fails, so later tests are unaffected.
            Sql("drop table DP_Hold")
        End Try
    End Sub

End Class
