Public Class OpenKmlTests
    <Fact>
    Public Sub ExportedKmlOpensWithLatitudeAndLongitudeInTheirColumns()
        Main.Show()
        Dim kml As String = TempFile("往返.kml")
        FillGrid({"P1", "39.912345", "116.412345"}, {"P2", "39.9083", "116.425"})
        Run(Sub() Main.Button11.PerformClick(), kml)
        Assert.Equal({"文件读取完毕！"}, Run(Sub() Main.Button1.PerformClick(), kml))
        Dim rows As List(Of String) = GridRows()
        'Point地标（单个坐标）与LineString（多个坐标）
        Assert.Equal({"P1|39.912345|116.412345|0|", "P2|39.9083|116.425|0|"}, rows.Take(2))
        Assert.Contains("Line1|39.9083|116.425|0|", rows)
    End Sub
End Class
