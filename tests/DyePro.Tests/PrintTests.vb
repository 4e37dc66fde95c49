Imports System.Drawing.Printing
Imports DyePro

''' <summary>打印: the print form Prt_Proc opened from the sheet list.</summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintShowsTheSheetAndItsLinesOnOnePage()
        Start()
        AddSheetWithLines(2, "26120002", "汗布T恤")
        Using f As ProcessFrm = OpenList()
            f.RadioButton2.Checked = True
            f.btn_search.PerformClick()
            Answer(Sub() f.btn_prt.PerformClick(),
                   [On](Of Prt_Proc)(Sub(p)
                                         Assert.Equal("26120002汗布T恤加修单", p.DyeDb.Process.Rows(0)("FormNo") & p.DyeDb.Process.Rows(0)("ProdName") & p.DyeDb.Process.Rows(0)("FormName"))
                                         Assert.Equal({"精练剂", "活性红 3BS", "元明粉", "皂洗剂"}, p.ProcessDetail.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DyeName"))))
                                         Dim preview As New PreviewPrintController
                                         p.PrintDocument1.PrintController = preview
                                         p.PrintDocument1.Print()
                                         Assert.Single(preview.GetPreviewPageInfo())
                                         p.btn_close.PerformClick()
                                     End Sub))
        End Using
        Assert.Equal(CLng(2), CLng(Sql("select count(*) from DP_Log where FormName=N'打印工艺单'")))
    End Sub

End Class
