Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class Prt_Proc

    ''' <summary>The sheet to print, set by the caller before ShowDialog.</summary>
    Public Property procid As Integer

    ''' <summary>The sheet's lines (DP_ProcessDetail) in ID order.</summary>
    Friend ProcessDetail As New DataTable

    Private Sub Prt_Proc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        addlog(Me.Text, "打开", "")
        ProcessTableAdapter.Connection.ConnectionString = cnnstr
        ProcessTableAdapter.FillByProcID(DyeDb.Process, procid)

        Using da As New SqlDataAdapter("select StepName, DyeName, Dosage, Unit from DP_ProcessDetail where ProcId=@ProcId order by ID", cnnstr)
            da.SelectCommand.Parameters.AddWithValue("@ProcId", procid)
            da.Fill(ProcessDetail)
        End Using
    End Sub

    ''' <summary>Draws the sheet on one page: the kind as title, the sheet's fields, then its lines as a table.</summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim r As DataRow = DyeDb.Process.Rows(0)
        Dim g As Graphics = e.Graphics
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        Dim w As Single = e.MarginBounds.Width
        ' Mono sets a printer page's text in points, whatever the page unit, so that page is drawn in points, scaled to hundredths of an inch.
        If Not PrintDocument1.PrintController.IsPreview Then
            g.PageUnit = GraphicsUnit.Point
            g.ScaleTransform(0.72!, 0.72!)
        End If

        Using ftitle As New Font("宋体", 18.0!, FontStyle.Bold), f As New Font("宋体", 10.5!), center As New StringFormat, middle As New StringFormat
            center.Alignment = StringAlignment.Center
            middle.LineAlignment = StringAlignment.Center
            g.DrawString(isnull(r("FormName"), ""), ftitle, Brushes.Black, New RectangleF(x, y, w, 40), center)
            y += 50

            ' Label and value in pairs, two to a line.
            Dim items() As Object = {"单号", r("FormNo"), "日期", Format(r("ProcDate"), "yyyy-MM-dd"),
                                     "客户", r("CusName"), "色号", r("ColorNo"),
                                     "原材料", r("MatCode") & " " & r("MatName"), "缸号", r("DyeLotNo"),
                                     "匹数", r("Pieces"), "重量", r("weight"),
                                     "品名", r("ProdName"), "颜色", r("ProdColor"),
                                     "机台", r("MachineNo"), "班次", r("Shift")}
            For i As Integer = 0 To items.Length - 1 Step 4
                g.DrawString(items(i) & "：" & isnull(items(i + 1), ""), f, Brushes.Black, x, y)
                g.DrawString(items(i + 2) & "：" & isnull(items(i + 3), ""), f, Brushes.Black, x + w / 2, y)
                y += 24
            Next
            g.DrawString("备注：" & isnull(r("Remarks"), ""), f, Brushes.Black, New RectangleF(x, y, w, 40))
            y += 44

            ' The lines: step, dye or auxiliary, dosage, unit; a header row first.
            Dim colx() As Single = {x, x + w * 0.2!, x + w * 0.65!, x + w * 0.85!, x + w}
            Dim rows(ProcessDetail.Rows.Count) As Object
            rows(0) = New Object() {"步骤", "染料/助剂", "用量", "单位"}
            For i As Integer = 1 To ProcessDetail.Rows.Count
                rows(i) = ProcessDetail.Rows(i - 1).ItemArray
            Next
            For Each cells As Object() In rows
                For c As Integer = 0 To 3
                    g.DrawRectangle(Pens.Black, colx(c), y, colx(c + 1) - colx(c), 24)
                    g.DrawString(isnull(cells(c), "").ToString, f, Brushes.Black, New RectangleF(colx(c) + 4, y, colx(c + 1) - colx(c) - 4, 24), middle)
                Next
                y += 24
            Next
        End Using
        e.HasMorePages = False
    End Sub

    Private Sub btn_prt_Click(sender As Object, e As EventArgs) Handles btn_prt.Click
        ' Under Mono the preview control keeps its own controller on the document, so printing
        ' sets a standard one and puts the preview's back afterwards.
        Dim previewController As PrintController = PrintDocument1.PrintController
        Try
            PrintDocument1.PrintController = New StandardPrintController
            PrintDocument1.Print()
        Catch ex As Exception
            MsgBox("打印失败" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "提示")
        Finally
            PrintDocument1.PrintController = previewController
        End Try
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub Prt_Proc_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        addlog(Me.Text, "关闭", "")
    End Sub

End Class
