Imports System.Data.SqlClient

Public Class ProcessFrm

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub


    Private Sub Process_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        addlog(Me.Text, "打开", "")
        ProcessTableAdapter.Connection.ConnectionString = cnnstr
        ' ProcID 0 is passed here so the grid starts bound to DyeDb.Process before any search; the
        ' filtered query is built and run later by cx(), which Timer1 triggers.
        ProcessTableAdapter.FillByProcID(DyeDb.Process, 0)

        ' When getSQLServername() returns "*", the start date is preset and RadioButton3 is
        ' selected, so the first automatic search covers all sheet types from that date.
        If getSQLServername() = "*" Then
            DateTimePicker1.Value = DateValue("2024-11-1")
            RadioButton3.Checked = True
        End If

        ' Starting the timer here, rather than searching directly, lets Load finish first; the
        ' search then runs from the first Tick.
        Timer1.Start()

    End Sub


    Private Sub Btn_search_Click(sender As Object, e As EventArgs) Handles btn_search.Click
        startcx()
    End Sub


    ''' <summary>
    ''' Shows the wait window on its own thread while cx() runs on this one. Setting waitfrm_exit,
    ''' also when cx() fails, tells that window to close, and Join waits until it has.
    ''' </summary>
    Public Function startcx()
        Dim t1 As Threading.Thread
        t1 = New Threading.Thread(Sub() showprogressbar("正在获取数据，请稍候", False))

        waitfrm_exit = False
        t1.Start()

        ' Sleep(0) gives up the rest of this time slice, so the wait thread gets a chance to start
        ' before cx() holds this thread.
        Threading.Thread.Sleep(0)

        Try
            cx()
        Finally
            waitfrm_exit = True
            t1.Join()
        End Try

        Return 0
    End Function

    Sub cx() '取得全部数据
        ' With none of the three options checked, the search stops here and cx() returns without
        ' touching the table.
        If RadioButton1.Checked = False And RadioButton2.Checked = False And RadioButton3.Checked = False Then
            MsgBox("请先选定要查询的单据类别", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        ' The designer query is cut just before its first WHERE: the Substring length is IndexOf -
        ' 1, which also drops the space in front. The text must contain WHERE. Each call writes
        ' back a query whose first WHERE is at the same place, so repeated searches rebuild from
        ' the same base instead of stacking filters.
        Dim oldcmd As String = ProcessTableAdapter.Adapter.SelectCommand.CommandText
        oldcmd = oldcmd.Substring(0, oldcmd.ToUpper.IndexOf("WHERE") - 1)
        ' BETWEEN includes both ends. With both pickers on the same day, only that day's date is
        ' matched.
        oldcmd += " where procdate between '" & Me.DateTimePicker1.Value.Date.ToString("yyyy-MM-dd") & "' and '" & Me.DateTimePicker2.Value.Date.ToString("yyyy-MM-dd") & "'"

        ' RadioButton3 adds no FormCategory filter, so both categories are returned. The log line
        ' below records this case as "全部".
        If RadioButton1.Checked Then
            oldcmd += " and FormCategory=1 "
        End If

        If RadioButton2.Checked Then
            oldcmd += " and FormCategory=2 "
        End If

        If isnull(Me.txt_cus.Text, "").ToString.Trim <> "" Then
            ' The alias c must exist in the base query's FROM clause, or this filter fails when
            ' the query runs.
            oldcmd += " and c.cusName like '%'+@cusname+'%'"
        End If

        If isnull(Me.txt_searchstr.Text, "").ToString.Trim <> "" Then
            oldcmd += " and formno+isnull(prodname,'')+isnull(Remarks,'')+ColorNo+Matcode+MatName+isnull(ProdColor,'')+isnull(DyeLotNo,'') like '%'+@searchstr+'%'"
        End If

        oldcmd += " order by procdate,Procid"

        ProcessTableAdapter.Adapter.SelectCommand.CommandText = oldcmd
        ' Both parameters are removed and re-added on every search so a second search does not add
        ' a duplicate name. They are always supplied, even when the text above does not use them.
        With ProcessTableAdapter.Adapter.SelectCommand.Parameters
            If .Contains("@cusname") Then .RemoveAt("@cusname")
            If .Contains("@searchstr") Then .RemoveAt("@searchstr")
            .AddWithValue("@cusname", Me.txt_cus.Text.Trim)
            .AddWithValue("@searchstr", Me.txt_searchstr.Text.Trim)
        End With
        ' Clearing first means rows from the previous search do not stay in the table next to the
        ' new result.
        DyeDb.Process.Clear()
        ProcessTableAdapter.Adapter.Fill(DyeDb.Process)

        ' The count is taken from ProcessBindingSource, i.e. the rows the grid is bound to after
        ' Fill.
        Label5.Text = "查询完成，共找到 " & Me.ProcessBindingSource.Count.ToString & " 条记录。"
        addlog(Me.Text, "查询", Me.DateTimePicker1.Value.Date.ToString & "/" & Me.DateTimePicker2.Value.Date.ToString & "/" & Me.txt_cus.Text & "/" & Me.txt_searchstr.Text & IIf(RadioButton1.Checked, "工艺单", IIf(RadioButton2.Checked, "加修单", "全部")))
    End Sub


    Private Sub btn_add1_Click(sender As Object, e As EventArgs) Handles btn_add1.Click
        Dim cnt As Integer = 0
        Dim Frm As New About

        ' The count covers both sheet types together. With 50 sheets saved a new one is refused.
        If isexpired() <= 0 Then
            Using cnn As New SqlConnection(getcnnstr)
                Using cmd As New SqlCommand("select count(*) from DP_Process where FormCategory<>0", cnn)
                    cnn.Open()
                    cnt = cmd.ExecuteScalar
                End Using
            End Using

            If cnt >= 50 Then
                MsgBox("系统未注册或已过期，最多输入50张工艺单或加修单", MsgBoxStyle.Exclamation, "提示")
                ' The About form is shown modally, and no sheet is created after it closes.
                Frm.ShowDialog()
                Exit Sub
            End If
        End If


        ' Permissions come from the first row of the users table. b21 gates category 1 sheets here
        ' and in btn_modify; b31 gates category 2.
        If DBset.Tables("users").Rows(0).Item("b21") = False Then
            MsgBox("很抱歉，您没有新建工艺单的权限", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        ' All four of a1, a2, a4 and a5 must be set. Any single False blocks the action.
        If DBset.Tables("users").Rows(0).Item("a1") = False OrElse DBset.Tables("users").Rows(0).Item("a2") = False OrElse DBset.Tables("users").Rows(0).Item("a4") = False OrElse DBset.Tables("users").Rows(0).Item("a5") = False Then
            MsgBox("很抱歉，新增或操作工艺单或加修单或配方，必须有以下权限：" & vbCr & "染料和助剂、成品颜色、成品名称、原材料" & vbCr & vbCr & "请管理员打开用户管理窗口设置权限", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        Dim Frm2 As New Recipe_add
        Frm2.P_FormCateGory = 1     '1-工艺单  2-加修单
        Frm2.P_Procid = 0
        ' Only an OK result refreshes the list. The new sheet is then located by the FormNo on the
        ' dialog's own current row and selected in the grid.
        If Frm2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            btn_search.PerformClick()
            ProcessBindingSource.Position = ProcessBindingSource.Find("FormNo", Frm2.ProcessBindingSource.Current("FormNo"))
            Grid1.Focus()
        End If
    End Sub

    Private Sub btn_modify_Click(sender As Object, e As EventArgs) Handles btn_modify.Click
        If ProcessBindingSource.Count = 0 Then Exit Sub

        If DBset.Tables("users").Rows(0).Item("a1") = False OrElse DBset.Tables("users").Rows(0).Item("a2") = False OrElse DBset.Tables("users").Rows(0).Item("a4") = False OrElse DBset.Tables("users").Rows(0).Item("a5") = False Then
            MsgBox("很抱歉，新增或修改配方，必须有以下权限：" & vbCr & "染料和助剂、成品颜色、成品名称、原材料" & vbCr & vbCr & "请管理员打开用户管理窗口设置权限", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        ' The log entry is written before the per-category permission check, so it is recorded
        ' even when that check refuses.
        addlog(Me.Text, "修改", "单号：" + ProcessBindingSource.Current("FormNo"))

        Dim procid = ProcessBindingSource.Current("procid")

        ' Category 1 needs b21. Any other category value takes the Else branch and needs b31.
        If ProcessBindingSource.Current("FormCategory") = 1 Then
            If DBset.Tables("users").Rows(0).Item("b21") = False Then
                MsgBox("很抱歉，您没有修改工艺单的权限", MsgBoxStyle.Exclamation, "提示")
                Exit Sub
            End If

            Dim frm As New Recipe_add
            frm.P_FormCateGory = 1     '1-工艺单  2-加修单
            frm.P_Procid = procid
            frm.ShowDialog()
        Else
            If DBset.Tables("users").Rows(0).Item("b31") = False Then
                MsgBox("很抱歉，您没有修改加修单的权限", MsgBoxStyle.Exclamation, "提示")
                Exit Sub
            End If


            Dim frm As New Recipe_add
            frm.P_FormCateGory = 2     '1-工艺单  2-加修单
            frm.P_Procid = procid
            frm.ShowDialog()
        End If

        ' The list is refreshed whatever the dialog returned, and the edited sheet is found again
        ' by ProcId rather than by position.
        btn_search.PerformClick()
        ProcessBindingSource.Position = ProcessBindingSource.Find("ProcId", procid)
        Grid1.Focus()
    End Sub

    Private Sub btn_prt_Click(sender As Object, e As EventArgs) Handles btn_prt.Click
        If Grid1.Rows.Count = 0 Then Exit Sub

        Dim Frm As New Prt_Proc
        ' The current row's procid is handed to Prt_Proc before it is shown modally.
        Frm.procid = ProcessBindingSource.Current("procid")
        Frm.ShowDialog()
    End Sub

    Private Sub btn_del_Click(sender As Object, e As EventArgs) Handles btn_del.Click
        If ProcessBindingSource.Count = 0 Then Exit Sub

        ' Under the same "*" server check as in Load, two fixed form numbers cannot be deleted.
        If getSQLServername() = "*" Then
            If ProcessBindingSource.Current("FormNo") = "26080002" Or ProcessBindingSource.Current("FormNo") = "26080003" Then
                MsgBox("此单是示例工艺单,不能修改或删除", MsgBoxStyle.Exclamation, "提示")
                Exit Sub
            End If
        End If

        If MsgBox("单号：" + ProcessBindingSource.Current("FormNo") + ControlChars.Cr + "确实要删除这张单吗？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "请确认") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        addlog(Me.Text, "删除", "单号：" + ProcessBindingSource.Current("FormNo"))

        Using cnn As New SqlConnection(cnnstr)
            cnn.Open()
            ' Detail rows and the header are deleted inside one transaction. If either statement
            ' fails, neither deletion is kept.
            Dim sqltrans As SqlTransaction = cnn.BeginTransaction()
            Using cmd As New SqlCommand("", cnn, sqltrans)
                ' Details go first, so at no point does a detail row remain for a header that is
                ' already gone.
                cmd.CommandText = "delete DP_processdetail where procid=@procid"
                cmd.Parameters.AddWithValue("procid", ProcessBindingSource.Current("procid"))
                Try
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete DP_process where procid=@procid"
                    cmd.ExecuteNonQuery()

                    sqltrans.Commit()
                    ' RemoveCurrent is called only after Commit succeeds, so the grid drops the
                    ' row only when the database change is final.
                    ProcessBindingSource.RemoveCurrent()

                Catch ex As Exception
                    sqltrans.Rollback()
                    MsgBox("删除失败" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "提示")
                    Exit Sub
                End Try
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' This handler mirrors btn_add1_Click, but creates category 2 sheets and checks b31 instead of
    ''' b21.
    ''' </summary>
    Private Sub btn_add2_Click(sender As Object, e As EventArgs) Handles btn_add2.Click
        Dim cnt As Integer = 0
        Dim Frm As New About

        If isexpired() <= 0 Then
            Using cnn As New SqlConnection(getcnnstr)
                Using cmd As New SqlCommand("select count(*) from DP_Process  where FormCategory<>0", cnn)
                    cnn.Open()
                    cnt = cmd.ExecuteScalar
                End Using
            End Using

            If cnt >= 50 Then
                MsgBox("系统未注册或已过期，最多输入50张工艺单或加修单", MsgBoxStyle.Exclamation, "提示")
                Frm.ShowDialog()
                Exit Sub
            End If
        End If


        If DBset.Tables("users").Rows(0).Item("b31") = False Then
            MsgBox("很抱歉，您没有新建加修单的权限", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        If DBset.Tables("users").Rows(0).Item("a1") = False OrElse DBset.Tables("users").Rows(0).Item("a2") = False OrElse DBset.Tables("users").Rows(0).Item("a4") = False OrElse DBset.Tables("users").Rows(0).Item("a5") = False Then
            MsgBox("很抱歉，新增或操作工艺单或加修单或配方，必须有以下权限：" & vbCr & "染料和助剂、成品颜色、成品名称、原材料" & vbCr & vbCr & "请管理员打开用户管理窗口设置权限", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        Dim Frm2 As New Recipe_add
        Frm2.P_FormCateGory = 2     '1-工艺单  2-加修单
        Frm2.P_Procid = 0
        If Frm2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            btn_search.PerformClick()
            ProcessBindingSource.Position = ProcessBindingSource.Find("FormNo", Frm2.ProcessBindingSource.Current("FormNo"))
            Grid1.Focus()
        End If
    End Sub

    Private Sub Grid1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles Grid1.RowPostPaint
        ' Header rows have a negative index and are skipped.
        If e.RowIndex < 0 Then Exit Sub
        Dim dgv_row As DataGridViewRow = Grid1.Rows(e.RowIndex)
        ' A null category counts as 0, so only rows whose category is 2 get the pale background.
        If isnull(dgv_row.Cells("col_FormCategory").Value, 0) = 2 Then
            dgv_row.DefaultCellStyle.BackColor = Color.FromArgb(250, 250, 230)
        End If
    End Sub

    Private Sub Process_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        addlog(Me.Text, "关闭", "")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped before searching, so the automatic search on opening runs only
        ' once.
        Timer1.Stop()
        startcx()
    End Sub

End Class
