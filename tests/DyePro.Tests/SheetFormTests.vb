Imports DyePro

''' <summary>新工艺单, 新加修单 and 修改 through Recipe_add, with the cap and the rights before it.</summary>
Public Class SheetFormTests

    ''' <summary>
    ''' Year and month, as in 2612, are the prefix of every sheet number; the tests append a
    ''' four-digit serial such as 0001.
    ''' </summary>
    Private Shared ReadOnly Month As String = Today.ToString("yyMM")

    Private Shared Function Lines(ByVal formNo As String) As Object
        ' Counts the detail lines of the sheet with this number by joining the two tables on
        ' ProcId; the number is passed as @p0.
        Return Sql("select count(*) from DP_ProcessDetail d join DP_Process p on p.ProcId=d.ProcId where p.FormNo=@p0", formNo)
    End Function

    ' Finalizes the windows let go so far, as a collection in the program would, then searches again.
    Private Shared Sub CollectAndSearch(ByVal f As ProcessFrm)
        ' The second collection reclaims the objects whose finalizers ran in between, so any
        ' finalizer of a released window has run before the list is searched again.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        f.btn_search.PerformClick()
    End Sub

    <Fact>
    Public Sub NewSheetsAreMadeFromARecipeOrARecentSheetWithTheNextNumber()
        Start()
        ' An existing sheet with serial 0001 from yesterday means the next number must be 0002.
        AddSheet(1, Month & "0001", Today.AddDays(-1))
        ' The chooser is disposed once Recipe_add has read it, not left to the finalizer.
        Dim choosersDisposed As Integer = 0
        Using f As ProcessFrm = OpenList()
            ' RadioButton3 lists every kind, so sheets of any kind remain in the list after
            ' saving.
            f.RadioButton3.Checked = True
            Answer(Sub() f.btn_add1.PerformClick(),
                   [On](Of Process_add_Search)(Sub(s)
                                                   ' Counting Disposed events shows whether the chooser
                                                   ' is disposed once per use.
                                                   AddHandler s.Disposed, Sub() choosersDisposed += 1
                                                   s.Text1.Text = "C1001"
                                                   s.btn_search.PerformClick()
                                                   ' Tab 0 holds the recipes; choosing there makes the
                                                   ' new sheet a copy of recipe C1001.
                                                   s.TabControl1.SelectedIndex = 0
                                                   s.btn_select.PerformClick()
                                               End Sub),
                   [On](Of Recipe_add)(Sub(r)
                                           ' The title, the next number, and the colour and
                                           ' customer taken from the recipe are checked together.
                                           Assert.Equal("新工艺单" & Month & "0002C1001华丰纺织", r.Text & r.txt_FormNo.Text & r.txt_ColorNo.Text & r.txt_CusName.Text)
                                           r.txt_DyeLotNo.Text = "L88"
                                           r.btn_ok.PerformClick()
                                       End Sub))
            ' After saving, the list's current row is the new sheet, with the lot number typed and
            ' form name 工艺单.
            Assert.Equal(Month & "0002L88工艺单", f.ProcessBindingSource.Current("FormNo") & f.ProcessBindingSource.Current("DyeLotNo") & f.ProcessBindingSource.Current("FormName"))
            ' All four lines of the recipe were copied to the new sheet.
            Assert.Equal(CLng(4), CLng(Lines(Month & "0002")))
            Assert.Equal(1, choosersDisposed)
            CollectAndSearch(f)

            ' A repair sheet made from the sheet just saved, chosen on the tab of recent sheets.
            Answer(Sub() f.btn_add2.PerformClick(),
                   [On](Of Process_add_Search)(Sub(s)
                                                   AddHandler s.Disposed, Sub() choosersDisposed += 1
                                                   ' A lot-number search leaves the recipe list empty,
                                                   ' so only the sheet saved above is found.
                                                   s.Text2.Text = "L88"
                                                   s.btn_search.PerformClick()
                                                   s.btn_select.PerformClick()
                                               End Sub),
                   [On](Of Recipe_add)(Sub(r)
                                           ' A repair sheet carries over the lot number of the
                                           ' sheet it was made from.
                                           Assert.Equal("新加修单L88", r.Text & r.txt_DyeLotNo.Text)
                                           r.btn_ok.PerformClick()
                                       End Sub))
            ' The serial goes on to 0003, after the sheet just made.
            Assert.Equal(Month & "0003加修单", f.ProcessBindingSource.Current("FormNo") & f.ProcessBindingSource.Current("FormName"))
            Assert.Equal(CLng(4), CLng(Lines(Month & "0003")))
            Assert.Equal(2, choosersDisposed)
            ' The new repair sheet's row gets the repair tint, as in RepairSheetsAreTinted; the
            ' wait allows for the colour being set after the row is drawn.
            WaitFor(Function() f.Grid1.CurrentRow.DefaultCellStyle.BackColor = Color.FromArgb(250, 250, 230))
            CollectAndSearch(f)
        End Using
    End Sub

    <Fact>
    Public Sub ModifySavesTheEditedFieldsAndCancelWritesNothing()
        Start()
        Dim id As Integer = AddSheet(1, Month & "0001", Today)
        Using f As ProcessFrm = OpenList()
            Answer(Sub() f.btn_modify.PerformClick(),
                   [On](Of Recipe_add)(Sub(r)
                                           r.txt_Remarks.Text = "不保存"
                                           ' Cancelling must leave the stored sheet unchanged; the
                                           ' assertion on Remarks below confirms that the text was
                                           ' not saved.
                                           r.btn_cancel.PerformClick()
                                       End Sub))
            Answer(Sub() f.btn_modify.PerformClick(),
                   [On](Of Recipe_add)(Sub(r)
                                           Assert.Equal("修改工艺单", r.Text)
                                           r.txt_Remarks.Text = "加深"
                                           ' The stored weight reads back as 12.50, with two
                                           ' decimal places.
                                           r.txt_weight.Text = "12.5"
                                           r.btn_ok.PerformClick()
                                       End Sub))
            Assert.Equal("加深12.50", f.ProcessBindingSource.Current("Remarks") & f.ProcessBindingSource.Current("weight"))
            ' Modifying updates the same row: the ProcId stays the same.
            Assert.Equal(id, f.ProcessBindingSource.Current("ProcId"))
        End Using
        ' One 打开 log row per opening of the modify window, including the opening that was
        ' cancelled.
        Assert.Equal(CLng(2), CLng(Sql("select count(*) from DP_Log where FormName=N'修改工艺单' and Operation=N'打开'")))
    End Sub

    <Fact>
    Public Sub A51stSheetIsRefusedBeforeRecipeAddOpens()
        Start()
        For i As Integer = 1 To 49
            ' i Mod 2 alternates the kind between 2 (odd i) and 1 (even i), so the cap counts
            ' sheets and repair sheets together; the numbers run 0001 to 0049.
            AddSheet(1 + i Mod 2, Month & i.ToString("0000"), Today)
        Next
        Using f As ProcessFrm = OpenList()
            ' 49 sheets stored: the 50th may still be made.
            Answer(Sub() f.btn_add1.PerformClick(), [On](Of Process_add_Search)(Sub(s) s.Button2.PerformClick()))
            AddSheet(1, Month & "0050", Today)
            For Each button As Button In {f.btn_add1, f.btn_add2}
                ' With 50 stored, each button shows the cap message and then the About window;
                ' isexpired answers 0, so the cap stays in force.
                Answer(Sub() button.PerformClick(), Reply("OK"), [On](Of About)(Sub(a) a.btn_ok.PerformClick()))
            Next
        End Using
        ' One identical message for each of the two buttons.
        Assert.Equal({"系统未注册或已过期，最多输入50张工艺单或加修单", "系统未注册或已过期，最多输入50张工艺单或加修单"}, Messages)
    End Sub

    <Fact>
    Public Sub RightsAreCheckedBeforeASheetIsMadeOrModified()
        Start()
        AddSheet(1, Month & "0001", Today)
        ' clerk has every right but b21, and dyer every right but a4.
        Sql("insert into users (UserName, a1, a2, a4, a5, b21, b31) values (N'clerk', 1, 1, 1, 1, 0, 1), (N'dyer', 1, 1, 0, 1, 1, 1)")
        Using f As ProcessFrm = OpenList()
            SignIn("clerk")
            ' Without b21, 新工艺单 is refused.
            Answer(Sub() f.btn_add1.PerformClick(), Reply("OK"))
            Answer(Sub() f.btn_modify.PerformClick(), Reply("OK"))
            ' Without b21, 新加修单 still opens the chooser, so b21 gates only new sheets and changes.
            Answer(Sub() f.btn_add2.PerformClick(), [On](Of Process_add_Search)(Sub(s) s.Button2.PerformClick()))
            SignIn("dyer")
            For Each button As Button In {f.btn_add1, f.btn_add2, f.btn_modify}
                ' Without a4, all three buttons are refused.
                Answer(Sub() button.PerformClick(), Reply("OK"))
            Next
        End Using
        ' The first two messages are clerk's refusals; the other three are dyer's and share a
        ' prefix.
        Assert.Equal({"很抱歉，您没有新建工艺单的权限", "很抱歉，您没有修改工艺单的权限"}, Messages.Take(2))
        Assert.All(Messages.Skip(2), Sub(m) Assert.StartsWith("很抱歉，新增或", m))
    End Sub

    <Fact>
    Public Sub TheChooserSearchesBothListsAndReturnsTheRowOfTheTabShown()
        Start()
        Dim id As Integer = AddSheet(1, Month & "0001", Today)
        ' Giving the sheet lot L7 lets a later search match the sheet but not the recipe.
        Sql("update DP_Process set DyeLotNo=N'L7' where ProcId=@p0", id)
        Dim chosen As New List(Of Object)
        For Each tab As Integer In {0, 1}
            Using f As ProcessFrm = OpenList()
                Answer(Sub() f.btn_add1.PerformClick(),
                       [On](Of Process_add_Search)(Sub(s)
                                                       ' The search is in lower case and still matches
                                                       ' C1001 in both lists, so case does not matter.
                                                       s.Text1.Text = "c1001"
                                                       s.btn_search.PerformClick()
                                                       Assert.Equal("1/1", s.Grid1.RowCount & "/" & s.Grid2.RowCount)
                                                       s.TabControl1.SelectedIndex = tab
                                                       s.btn_select.PerformClick()
                                                       ' ReturnProcID comes from the row on the visible
                                                       ' tab: tab 0 gives the recipe's 1, tab 1 the sheet's
                                                       ' id.
                                                       chosen.Add(s.ReturnProcID)
                                                   End Sub),
                       [On](Of Recipe_add)(Sub(r) r.btn_cancel.PerformClick()))
            End Using
        Next
        Assert.Equal(New Object() {1, id}, chosen)

        ' A lot number empties the recipe list; choosing from an empty list is refused.
        Using f As ProcessFrm = OpenList()
            Answer(Sub() f.btn_add1.PerformClick(),
                   [On](Of Process_add_Search)(Sub(s)
                                                   s.Text2.Text = "L7"
                                                   s.btn_search.PerformClick()
                                                   Assert.Equal("0/1", s.Grid1.RowCount & "/" & s.Grid2.RowCount)
                                                   s.TabControl1.SelectedIndex = 0
                                                   ' Choosing from the empty recipe tab shows a message
                                                   ' and leaves ReturnProcID at 0.
                                                   Answer(Sub() s.btn_select.PerformClick(), Reply("OK"))
                                                   Assert.Equal(0, s.ReturnProcID)
                                                   ' Button2 closes the chooser; no Recipe_add window
                                                   ' is expected.
                                                   s.Button2.PerformClick()
                                               End Sub))
        End Using
        Assert.Equal("配方表格内没有内容，不可选择", Messages.Single())
    End Sub

End Class
