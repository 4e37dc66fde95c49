' A modal picker form that fills two grids from database queries filtered by color number and
' other search boxes, then hands the chosen row's Procid back to the caller through ReturnProcID
' with DialogResult OK. Enter or a double-click in either grid triggers the same select button,
' and Load and Closed each write a log entry.
Imports TClass.TansModule
Imports TClass.SZGLModule
Public Class Process_add_Search
    Private _OleValue As String
    ''' <summary>
    ''' Stays 0 unless the select button succeeds, so callers should check DialogResult before
    ''' reading it.
    ''' </summary>
    Private _ReturnProcID As Object = 0
    Property OleValue() As String
        Get
            Return _OleValue
        End Get
        Set(ByVal value As String)
            _OleValue = value
        End Set
    End Property
    Property ReturnProcID() As Object
        Get
            Return _ReturnProcID
        End Get
        Set(ByVal value As Object)
            _ReturnProcID = value
        End Set
    End Property
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        ' The empty-grid checks guard the BindingSource.Current lookups below, which need a
        ' current row.
        If Me.TabControl1.SelectedIndex = 0 Then
            If Me.Grid1.RowCount = 0 Then
                MsgBox("配方表格内没有内容，不可选择", vbExclamation, "提示")
                Exit Sub
            End If
        Else
            If Me.Grid2.RowCount = 0 Then
                MsgBox("工艺单表格内没有内容，不可选择", vbExclamation, "提示")
                Exit Sub
            End If
        End If

        ' Tab 0 reads Procid from the RecList binding; any other tab reads it from the Process
        ' binding.
        If Me.TabControl1.SelectedIndex = 0 Then
            ReturnProcID = RecListBindingSource.Current("Procid")
        Else
            ReturnProcID = ProcessBindingSource.Current("Procid")
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Process_add_Search_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        addlog(Me.Text, "打开", "")
        ' Both adapters get their connection strings before any fill, the two from different
        ' sources.
        Me.RecListTableAdapter.Connection.ConnectionString = getcnnstr()
        Me.ProcessTableAdapter.Connection.ConnectionString = cnnstr
        If isnull(Me.Text1.Text, "") <> "" Then
            ' The text is wrapped in % for a contains match, e.g. "A1" becomes "%A1%". A bare "%"
            ' in the Process fill matches anything.
            Me.RecListTableAdapter.FillByColorNo(Me.DyeDb.RecList, "%" & Me.Text1.Text.Trim & "%")
            Me.ProcessTableAdapter.FillByColorNoTop20(Me.DyeDb.Process, "%", "%", "%" & Me.Text1.Text.Trim & "%", "%")
        End If
        ' The form opens on the Process tab.
        Me.TabControl1.SelectedIndex = 1
    End Sub

    Private Sub search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_search.Click
        ' RecList is filtered by Text1 and Text4 only when Text2 and Text3 are both empty.
        ' Otherwise it is filled with an empty pattern. Process always uses all four boxes, and an
        ' empty box becomes "%%".
        If isnull(Me.Text2.Text, "") = "" And isnull(Me.Text3.Text, "") = "" Then
            Me.RecListTableAdapter.FillByColorNoCusName(Me.DyeDb.RecList, "%" & Me.Text1.Text.Trim & "%", "%" & Me.Text4.Text.Trim & "%")
        Else
            Me.RecListTableAdapter.FillByColorNo(Me.DyeDb.RecList, "")
        End If
        Me.ProcessTableAdapter.FillByColorNoTop20(Me.DyeDb.Process, "%" & Me.Text2.Text.Trim & "%", "%" & Me.Text4.Text.Trim & "%", "%" & Me.Text1.Text.Trim & "%", "%" & Me.Text3.Text.Trim & "%")
    End Sub

    Private Sub Grid1_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid1.KeyDown
        If Me.Grid1.RowCount = 0 Then Exit Sub
        ' Enter selects only in a modal form and not on the new-row placeholder. Handled keeps the
        ' grid from acting on the key.
        If Me.Modal And Not Me.Grid1.CurrentRow.IsNewRow And e.KeyCode = Keys.Enter Then
            Me.btn_select.PerformClick()
            e.Handled = True
        End If
    End Sub

    Private Sub Grid1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid1.CellDoubleClick
        If Me.Grid1.RowCount = 0 Then Exit Sub
        ' A double-click follows the same rules as Enter.
        If Me.Modal And Not Me.Grid1.CurrentRow.IsNewRow Then
            Me.btn_select.PerformClick()
        End If
    End Sub

    Private Sub Grid2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid2.CellDoubleClick
        If Me.Grid2.RowCount = 0 Then Exit Sub
        If Me.Modal And Not Me.Grid2.CurrentRow.IsNewRow Then
            Me.btn_select.PerformClick()
        End If
    End Sub

    Private Sub Grid2_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid2.KeyDown
        If Me.Grid2.RowCount = 0 Then Exit Sub
        If Me.Modal And Not Me.Grid2.CurrentRow.IsNewRow And e.KeyCode = Keys.Enter Then
            Me.btn_select.PerformClick()
        End If
    End Sub

    Private Sub Process_add_Search_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Pairs with the open entry written in Load.
        addlog(Me.Text, "关闭", "")
    End Sub
End Class
