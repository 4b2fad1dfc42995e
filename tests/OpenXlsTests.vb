''' <summary>
''' Opens the sample .xls and a non-Excel file through Button1: the good file fills the grid row for
''' row with cell text as written, and the broken one yields two error messages, from
''' SetDataGridView and from the outer handler.
''' </summary>
Public Class OpenXlsTests
    <Fact>
    Public Sub XlsFirstSheetLandsInGridRowForRow()
        Main.Show()
        Main.Button2.PerformClick()
        Assert.Equal({"文件读取完毕！"}, Run(Sub() Main.Button1.PerformClick(), Data("points.xls")))
        Assert.Equal({"P1|39.912345|116.412345|50|起点",
                      "P2|39.9083|116.425||",
                      "||||",
                      "P3|39°54′30″|116°25′30″|10|终点"}, GridRows())
        Assert.Equal("纬度 Latitude", Main.DataGridView1.Columns(1).HeaderText)
    End Sub

    <Fact>
    Public Sub BrokenXlsIsReportedByTheCallersCatch()
        Main.Show()
        Dim broken As String = TempFile("坏.xls")
        IO.File.WriteAllText(broken, "不是Excel文件")
        Dim messages As List(Of String) = Run(Sub() Main.Button1.PerformClick(), broken)
        Assert.Equal(2, messages.Count)
        Assert.StartsWith("系统在执行SetDataGridView()函数时出现错误", messages(0))
        Assert.StartsWith("系统在执行数据处理时出现错误", messages(1))
    End Sub
End Class
