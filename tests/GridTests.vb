''' <summary>
''' Loads a GPX file and an .xls into the main grid, saves the grid as CSV and clears it, checking
''' cell text row by row through GridRows.
''' </summary>
Public Class GridTests
    <Fact>
    Public Sub GpxWaypointsAndRouteOpenIntoTheGrid()
        Main.Show()
        Run(Sub() Click("Button1"), Data("points.xls"))
        Assert.Equal({"文件读取完毕！"}, Run(Sub() Click("Button1"), Data("points.gpx")))
        '每条航线之后一个空行
        Assert.Equal({"W1|39.9|116.4|50|点一", "W2|39.8|116.5||", "R1|30.1|114.1|5|线一", "R2|30.2|114.2|6|线二", "||||"}, GridRows())
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheGridAsCsv()
        Main.Show()
        FillGrid({"P1", "39.9", "116.4", "50", "起点,北门"}, Nothing, {"P2", "39.8", "116.5"})
        Dim path As String = TempFile("坐标.csv")
        Assert.Equal({"恭喜，文件保存完毕！" & vbLf & "保存目录为：" & path}, Run(Sub() Click("Button10"), path))
        ' The description with a comma is quoted, and the blank row becomes four commas.
        Assert.Equal({"P1,39.9,116.4,50,""起点,北门""", ",,,,", "P2,39.8,116.5,,"}, IO.File.ReadAllLines(path).Take(3))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheGridEvenAfterAnXlsLoad()
        Main.Show()
        Run(Sub() Click("Button1"), Data("points.xls"))
        Click("Button2")
        Assert.Empty(GridRows())
        Assert.Equal("描述 Description", Main.DataGridView1.Columns(4).HeaderText)
    End Sub
End Class
