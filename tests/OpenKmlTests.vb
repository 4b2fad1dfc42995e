''' <summary>
''' Opens KML back into the grid: first a file exported from two points, then, after an .xls load, a
''' hand-written file with indented coordinates, a missing altitude and a nameless polygon.
''' </summary>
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
        '每个地标只取自己的名称和描述，缺少的留空；坐标可逐行缩进书写、省略高度；打开xls之后也能打开
        Dim places As String = TempFile("地标.kml")
        IO.File.WriteAllText(places, "<kml xmlns=""http://www.opengis.net/kml/2.2""><Document>" &
            "<Placemark><name>Road</name><description>土路</description><LineString><coordinates>" & vbLf & "    116.1,39.1" & vbLf & "    116.2,39.2,0" & vbLf & "</coordinates></LineString></Placemark>" &
            "<Placemark><Polygon><outerBoundaryIs><LinearRing><coordinates>116.3,39.3,0</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark></Document></kml>")
        Run(Sub() Main.Button1.PerformClick(), Data("points.xls"))
        Run(Sub() Main.Button1.PerformClick(), places)
        ' The first coordinate has no altitude so its cell stays empty, a blank row separates the
        ' placemarks, and the nameless polygon leaves name and description empty.
        Assert.Equal({"Road|39.1|116.1||土路", "Road|39.2|116.2|0|土路", "||||", "|39.3|116.3|0|"}, GridRows())
    End Sub
End Class
