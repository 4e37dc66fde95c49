Imports System.Data.SqlClient

''' <summary>
''' Edits one sheet of the kind in P_FormCateGory. With P_Procid set, it updates that sheet's
''' editable fields. Otherwise it copies a chosen sheet into a new one with a fresh number and
''' today's date. It ends with DialogResult OK only after a save commits.
''' </summary>
Public Class Recipe_add
    Public P_FormCateGory As Integer    '1-工艺单  2-加修单
    Public P_Procid As Integer          '0-新单，否则为要修改的单的ProcId

    ' The recipe or sheet a new sheet is made from; its customer, material and detail lines are copied.
    Private SrcProcid As Integer

    Private Sub Recipe_add_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = IIf(P_Procid = 0, "新", "修改") & IIf(P_FormCateGory = 1, "工艺单", "加修单")
        Label9.Text = Me.Text
        addlog(Me.Text, "打开", "")
        ' Both number boxes pass their typed text through EmptyToNull before it is stored in the
        ' bound column, so clearing a box gives DBNull.
        AddHandler txt_Pieces.DataBindings("Text").Parse, AddressOf EmptyToNull
        AddHandler txt_weight.DataBindings("Text").Parse, AddressOf EmptyToNull
        ProcessTableAdapter.Connection.ConnectionString = cnnstr

        ' Editing loads the sheet itself, and SrcProcid stays 0; only the new-sheet branch of
        ' btn_ok_Click reads SrcProcid.
        If P_Procid <> 0 Then
            ProcessTableAdapter.FillByProcID(DyeDb.Process, P_Procid)
            Exit Sub
        End If

        ' The chooser is disposed here once read, so that the finalizer never disposes it.
        Using frm As New Process_add_Search
            ' Closing the chooser without OK cancels this form from within Load, so the caller
            ' sees Cancel and nothing is written.
            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            SrcProcid = frm.ReturnProcID
        End Using

        ' The source row becomes the new sheet in the form, only as an edit buffer.
        ProcessTableAdapter.FillByProcID(DyeDb.Process, SrcProcid)
        ' These changes stay in the DataSet; btn_ok_Click copies them into parameters, and the
        ' source sheet in DP_Process is not changed.
        Dim row As DataRow = DyeDb.Process.Rows(0)
        row("FormCategory") = P_FormCateGory
        row("ProcDate") = Today
        row("FormNo") = NextFormNo()
    End Sub

    ' Mono's Binding ignores NullValue when parsing, so an emptied number box is made NULL here.
    Private Sub EmptyToNull(sender As Object, e As ConvertEventArgs)
        If isnull(e.Value, "").ToString.Trim = "" Then e.Value = DBNull.Value
    End Sub

    ' yyMM of today and a four-digit running number, one more than the month's highest.
    Private Function NextFormNo() As String
        ' The pattern is yymm plus four single-character wildcards, so only eight-character
        ' numbers of this month match. Because they share one width, max as text is also the
        ' highest number. With highest yymm0041 the result is yymm0042. With none, ExecuteScalar
        ' gives DBNull, isnull turns it into an empty string, Val gives 0, and the result is
        ' yymm0001.
        Dim yymm As String = Today.ToString("yyMM")
        Using cnn As New SqlConnection(cnnstr), cmd As New SqlCommand("select max(FormNo) from DP_Process where FormNo like @FormNo", cnn)
            cmd.Parameters.AddWithValue("@FormNo", yymm & "____")
            cnn.Open()
            Return yymm & (Val(Mid(isnull(cmd.ExecuteScalar, ""), 5)) + 1).ToString("0000")
        End Using
    End Function

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' Writes the box being edited to the row also when 确定 is pressed with Alt+O.
        If Not Me.ValidateChildren() Then Exit Sub
        ' EndEdit writes the bound values into the row, which the parameters below are built from.
        ProcessBindingSource.EndEdit()
        Dim row As DataRow = CType(ProcessBindingSource.Current, DataRowView).Row

        Using cnn As New SqlConnection(cnnstr)
            cnn.Open()
            ' One transaction holds the header insert and the detail copy, so a failure in either
            ' leaves neither.
            Dim sqltrans As SqlTransaction = cnn.BeginTransaction()
            Using cmd As New SqlCommand("", cnn, sqltrans)
                ' Only the date part is stored, whatever time the bound value carries.
                cmd.Parameters.AddWithValue("@ProcDate", CDate(row("ProcDate")).Date)
                ' Empty boxes are stored as NULL.
                For Each col As String In {"DyeLotNo", "Pieces", "weight", "ProdName", "ProdColor", "MachineNo", "Shift", "Remarks"}
                    cmd.Parameters.AddWithValue("@" & col, IIf(isnull(row(col), "").ToString.Trim = "", DBNull.Value, row(col)))
                Next
                ' The two number parameters get fixed types, because a DBNull value gives
                ' AddWithValue nothing to infer them from.
                cmd.Parameters("@Pieces").SqlDbType = SqlDbType.Int
                cmd.Parameters("@weight").SqlDbType = SqlDbType.Decimal
                Try
                    If P_Procid = 0 Then
                        ' The copy takes ColorNo, CusId, MatCode and MatName from the source row
                        ' and the rest from the form, and SCOPE_IDENTITY returns the new ProcId.
                        ' If the source row is gone, nothing is inserted, ExecuteScalar gives
                        ' DBNull, CInt throws, and the transaction is rolled back.
                        cmd.CommandText = "INSERT INTO DP_Process (FormCategory, FormNo, ProcDate, ColorNo, CusId, MatCode, MatName, ProdName, ProdColor, DyeLotNo, Pieces, weight, MachineNo, Shift, Remarks)" &
                            " SELECT @FormCategory, @FormNo, @ProcDate, ColorNo, CusId, MatCode, MatName, @ProdName, @ProdColor, @DyeLotNo, @Pieces, @weight, @MachineNo, @Shift, @Remarks" &
                            " FROM DP_Process WHERE ProcId=@SrcId; SELECT SCOPE_IDENTITY()"
                        cmd.Parameters.AddWithValue("@FormCategory", P_FormCateGory)
                        cmd.Parameters.AddWithValue("@FormNo", row("FormNo"))
                        cmd.Parameters.AddWithValue("@SrcId", SrcProcid)
                        ' ExecuteScalar runs the header insert here; the command is then reused
                        ' with all its parameters, the new id among them, for the detail copy.
                        cmd.Parameters.AddWithValue("@NewId", CInt(cmd.ExecuteScalar()))
                        ' The new sheet gets the source's lines in their ID order.
                        cmd.CommandText = "INSERT INTO DP_ProcessDetail (ProcId, StepName, DyeName, Dosage, Unit)" &
                            " SELECT @NewId, StepName, DyeName, Dosage, Unit FROM DP_ProcessDetail WHERE ProcId=@SrcId ORDER BY ID"
                    Else
                        ' FormNo, FormCategory and the fields copied from the source are left as
                        ' they are.
                        cmd.CommandText = "UPDATE DP_Process SET ProcDate=@ProcDate, DyeLotNo=@DyeLotNo, Pieces=@Pieces, weight=@weight, ProdName=@ProdName," &
                            " ProdColor=@ProdColor, MachineNo=@MachineNo, Shift=@Shift, Remarks=@Remarks WHERE ProcId=@ProcId"
                        cmd.Parameters.AddWithValue("@ProcId", P_Procid)
                    End If
                    ' Runs the detail copy for a new sheet, or the update for an edit, before the
                    ' commit.
                    cmd.ExecuteNonQuery()
                    sqltrans.Commit()
                Catch ex As Exception
                    ' After a rollback the form stays open with its values, so the user can
                    ' correct them and press 确定 again.
                    sqltrans.Rollback()
                    MsgBox("保存失败" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "提示")
                    Exit Sub
                End Try
            End Using
        End Using

        ' OK is set only here, after the commit.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Recipe_add_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        addlog(Me.Text, "关闭", "")
    End Sub
End Class
