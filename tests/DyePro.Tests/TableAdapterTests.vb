Imports DyePro
Imports DyePro.DyeDbTableAdapters

''' <summary>The table adapters that read and write DP_Selections.</summary>
Public Class TableAdapterTests

    <Fact>
    Public Sub ProcStepNamesAreTheSelectionsOfMark3()
        Start()
        Dim adapter As New ProcStepNameTableAdapter
        Dim table As New DyeDb.ProcStepNameDataTable
        ' Fill returns the rows read: six seeded step names.
        Assert.Equal(6, adapter.Fill(table))
        Assert.Equal("前处理", table.Rows(0)("ProcName"))
        ' Insert returns the number of rows written.
        Assert.Equal(1, adapter.Insert(7, "烘干"))
        Assert.Equal(7, adapter.Fill(table))
        ' The seventh row read back is the step just inserted.
        Assert.Equal("7烘干", table.Rows(6)("id") & table.Rows(6)("ProcName"))
    End Sub

    <Fact>
    Public Sub SelectionsAreReadByMarkAndWrittenByInsertAndUpdate()
        Start()
        Dim adapter As New SelectionsTableAdapter
        Dim table As New DyeDb.SelectionsDataTable
        ' FillbyMark with mark 3 reads the same six rows as the step-name adapter.
        Assert.Equal(6, adapter.FillbyMark(table, 3))
        Assert.Equal(1, adapter.Insert(5, 1, "早班"))
        ' A row added to the table with a Nothing id is written by Update, which returns one row.
        table.Rows.Add(Nothing, 5, 2, "晚班")
        Assert.Equal(1, adapter.Update(table))
        ' GetData for mark 5 returns both rows, one from Insert and one from Update, in this
        ' order; mark 3 still has six.
        Assert.Equal({"早班", "晚班"}, adapter.GetData(5).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("selectedname"))))
        Assert.Equal(6, adapter.GetData(3).Rows.Count)
    End Sub

End Class
