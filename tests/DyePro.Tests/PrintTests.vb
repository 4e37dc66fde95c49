Imports System.Drawing.Printing
Imports DyePro

''' <summary>打印: the print form Prt_Proc opened from the sheet list.</summary>
Public Class PrintTests

    ''' <summary>The completed jobs of the printer stand-in's queue DyePro, as id and size in bytes.</summary>
    Private Shared Function CompletedJobs() As Dictionary(Of String, Long)
        ' Runs lpstat for the completed jobs of destination DyePro and captures its standard
        ' output; with UseShellExecute off, the output can be redirected and read here.
        Dim info As New Diagnostics.ProcessStartInfo("lpstat", "-W completed -o DyePro") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using lpstat As Diagnostics.Process = Diagnostics.Process.Start(info)
            ' Reads until lpstat closes its output, then splits on line feeds; RemoveEmptyEntries
            ' drops the empty piece after the last newline, so empty output gives an empty
            ' dictionary.
            Dim lines() As String = lpstat.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' Each line is split on runs of spaces: field 0 is the job id and field 2 the size, so
            ' a line "DyePro-5 tester 2048 …" becomes the entry DyePro-5 → 2048.
            Return lines.Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).ToDictionary(Function(c) c(0), Function(c) CLng(c(2)))
        End Using
    End Function

    <Fact>
    Public Sub PrintShowsTheSheetAndItsLinesOnOnePage()
        Start()
        AddSheetWithLines(2, "26120002", "汗布T恤")
        Using f As ProcessFrm = OpenList()
            f.RadioButton2.Checked = True
            f.btn_search.PerformClick()
            Answer(Sub() f.btn_prt.PerformClick(),
                   [On](Of Prt_Proc)(Sub(p)
                                         ' Joins number, product and form name into one string so
                                         ' a single assertion checks all three fields of the sheet
                                         ' that was loaded.
                                         Assert.Equal("26120002汗布T恤加修单", p.DyeDb.Process.Rows(0)("FormNo") & p.DyeDb.Process.Rows(0)("ProdName") & p.DyeDb.Process.Rows(0)("FormName"))
                                         ' The four detail lines must be loaded in this order.
                                         Assert.Equal({"精练剂", "活性红 3BS", "元明粉", "皂洗剂"}, p.ProcessDetail.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DyeName"))))
                                         ' A PreviewPrintController renders the pages into memory
                                         ' instead of sending them to a printer, so the page count
                                         ' can be read.
                                         Dim preview As New PreviewPrintController
                                         p.PrintDocument1.PrintController = preview
                                         p.PrintDocument1.Print()
                                         ' Exactly one preview page means the header and all four
                                         ' lines fit on one page.
                                         Assert.Single(preview.GetPreviewPageInfo())
                                         ' The form's own 打印 hands the page to the printer, where the job completes.
                                         Dim before As Dictionary(Of String, Long) = CompletedJobs()
                                         ' Completed jobs are listed before this click, so only a
                                         ' job that is new and has a positive size counts as this
                                         ' print reaching the printer.
                                         p.btn_prt.PerformClick()
                                         WaitFor(Function() CompletedJobs().Any(Function(j) Not before.ContainsKey(j.Key) AndAlso j.Value > 0))
                                         p.btn_close.PerformClick()
                                     End Sub))
        End Using
        ' Exactly two log rows are expected under the print window's title after the preview and
        ' the print.
        Assert.Equal(CLng(2), CLng(Sql("select count(*) from DP_Log where FormName=N'打印工艺单'")))
    End Sub

End Class
