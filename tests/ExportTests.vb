Imports System.Xml.Linq

Public Class ExportTests
    ''' <summary>
    ''' Expected coordinates as the exports write them, longitude,latitude,altitude: the grid row
    ''' with latitude 39.9 and longitude 116.4 becomes A.
    ''' </summary>
    Private Const A As String = "116.4,39.9,0", B As String = "116.5,39.8,0", C As String = "116.6,39.7,0"
    Private Const D As String = "114.1,30.1,0", E As String = "114.2,30.2,0"

    '两组点，以空行分隔；描述中的&和<须转义
    Private Sub FillTwoGroups()
        Main.Show()
        ' Nothing gives a blank row, splitting P1 to P3 from P4 and P5.
        FillGrid({"P1", "39.9", "116.4", "", "泉&井<1>"}, {"P2", "39.8", "116.5"}, {"P3", "39.7", "116.6"}, Nothing, {"P4", "30.1", "114.1"}, {"P5", "30.2", "114.2"})
    End Sub

    '文件中的各地标（KML的Placemark，GPX的wpt和rte），写为"名称:坐标"
    Private Function Placemarks(ByVal path As String) As IEnumerable(Of String)
        Dim doc As XDocument = XDocument.Load(path)
        If path.EndsWith(".kml") Then
            ' Each KML Placemark becomes name:coordinates, with the coordinate text split on
            ' spaces and line breaks and rejoined with single spaces, so layout does not affect
            ' the comparison.
            Return doc.Descendants().Where(Function(x) x.Name.LocalName = "Placemark").Select(
                Function(p) p.Elements().First(Function(x) x.Name.LocalName = "name").Value & ":" &
                    String.Join(" ", p.Descendants().First(Function(x) x.Name.LocalName = "coordinates").Value.Split({" "c, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)))
        End If
        ' GPX points are lat and lon attributes, in the reverse order to KML; a wpt yields one
        ' pair and a rte the pairs of its rtept children.
        Dim latLon = Function(x As XElement) x.Attribute("lat").Value & "," & x.Attribute("lon").Value
        Dim name = Function(x As XElement) x.Elements().First(Function(n) n.Name.LocalName = "name").Value
        Return doc.Root.Elements().Select(Function(x) name(x) & ":" &
            If(x.Name.LocalName = "wpt", latLon(x), String.Join(" ", x.Elements().Where(Function(n) n.Name.LocalName = "rtept").Select(latLon))))
    End Function

    '文件名中的&同样须转义；多边形和点线面只写KML
    <Theory>
    <InlineData("Button3", "kml", New String() {"P1:" & A, "P2:" & B, "P3:" & C, "P4:" & D, "P5:" & E})>
    <InlineData("Button4", "kml", New String() {"Line1:" & A & " " & B & " " & C, "Line2:" & D & " " & E})>
    <InlineData("Button5", "kml", New String() {"Line1:" & A & " " & B, "Line2:" & B & " " & C, "Line3:" & D & " " & E})>
    <InlineData("Button6", "kml", New String() {"Line1:" & A & " " & B & " " & C & " " & A, "Line2:" & D & " " & E & " " & D})>
    <InlineData("Button7", "kml", New String() {"Area1:" & A & " " & B & " " & C & " " & A, "Area2:" & D & " " & E & " " & D})>
    <InlineData("Button11", "kml", New String() {"P1:" & A, "P2:" & B, "P3:" & C, "P4:" & D, "P5:" & E,
                                                 "Line1:" & A & " " & B & " " & C & " " & A, "Line2:" & D & " " & E & " " & D,
                                                 "Area1:" & A & " " & B & " " & C & " " & A, "Area2:" & D & " " & E & " " & D})>
    <InlineData("Button3", "gpx", New String() {"P1:39.9,116.4", "P2:39.8,116.5", "P3:39.7,116.6", "P4:30.1,114.1", "P5:30.2,114.2"})>
    <InlineData("Button4", "gpx", New String() {"Line1:39.9,116.4 39.8,116.5 39.7,116.6", "Line2:30.1,114.1 30.2,114.2"})>
    Public Sub ExportWritesEachGroup(ByVal button As String, ByVal extension As String, ByVal expected As String())
        FillTwoGroups()
        ' The & in the file name checks escaping.
        Dim path As String = TempFile(button & "&." & extension)
        ' Run types path into the save dialog and must collect exactly one success message.
        Assert.Equal({"恭喜，文件保存完毕！" & vbLf & "保存目录为：" & path}, Run(Sub() Click(button), path))
        Assert.Equal(expected, Placemarks(path))
        Assert.Equal(button <> "Button7" And button <> "Button11", Main.SaveFileDialog1.Filter.Contains("gpx"))
    End Sub

    <Fact>
    Public Sub MiningFormatIsConvertedAfterYesAndTrailingBlankRowsAreDropped()
        Main.Show()
        ' The two trailing blank rows must not produce an empty third group.
        FillGrid({"P1", "39.5430", "116.2530"}, {"P2", "39.5400", "116.2600"}, Nothing, Nothing)
        Dim path As String = TempFile("探矿权.kml")
        ' Yes answers the format question, accepting the conversion.
        Dim messages As List(Of String) = Run(Sub() Click("Button4"), path, DialogResult.Yes)
        Assert.StartsWith("系统检测到您输入的数据为探矿权格式", messages(0))
        ' After Yes, 39.5430 is read as 39°54′30″: 39 + 54/60 + 30/3600 = 39.908333, and 116.2600
        ' as 116°26′ = 116.433333.
        Assert.Equal({"Line1:" & CStr(116 + 25 / 60 + 30 / 3600) & "," & CStr(39 + 54 / 60 + 30 / 3600) & ",0 " &
                      CStr(116 + 26 / 60) & "," & CStr(39 + 54 / 60) & ",0"}, Placemarks(path))
    End Sub

    <Fact>
    Public Sub ExportStopsWithAMessageOnBadOrTooFewRows()
        Main.Show()
        Dim path As String = TempFile("失败.kml")
        FillGrid()
        ' An empty grid gives only this message.
        Assert.Equal({"您尚未导入任何Excel文件！"}, Run(Sub() Click("Button3"), path))
        'CheckData：三项齐全或全空的行通过，缺项的行使导出停止
        Assert.True(CheckData("P1", "39.9", "116.4"))
        Assert.True(CheckData("", "", ""))
        Assert.False(CheckData("P2", "", "116.5"))
        FillGrid({"P1", "39.9", "116.4"}, Nothing, {"P2", "", "116.5"})
        ' The row missing its latitude makes the export stop with one error message.
        Assert.StartsWith("发现错误", Run(Sub() Click("Button3"), path).Single())
        FillGrid({"P1", "39.9", "116.4"})
        ' One valid point cannot make a line, so the line export stops.
        Assert.Equal({"单点无法连接成线！"}, Run(Sub() Click("Button4"), path))
        ' None of the three failed exports wrote the file.
        Assert.False(IO.File.Exists(path))
    End Sub
End Class
