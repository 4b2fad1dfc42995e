''' <summary>
''' Calls the conversion helpers directly, without a window: RegNum coordinate parsing, grouping of
''' rows between blank rows by FromHeadToTail, CutLine and HeadConTail, icon keys in PointWebStr,
''' and colour order conversions.
''' </summary>
Public Class RuleTests
    <Theory>
    <InlineData("39°54′30″", 39.908333)>
    <InlineData("-39°54′30″", -39.908333)>
    <InlineData("39.9083°", 39.9083)>
    <InlineData("39", 39)>
    <InlineData("-.5", -0.5)>
    <InlineData("39:54:30N", 39.908333)>
    <InlineData("116:25:30W", -116.425)>
    <InlineData("北纬39度", 0)>
    Public Sub RegNumReadsEachCoordinateForm(ByVal text As String, ByVal expected As Double)
        ' Compared to five decimal places: 39:54:30N gives 39 + 54/60 + 30/3600 = 39.908333, a W
        ' suffix makes the value negative, and text RegNum cannot read gives 0.
        Assert.Equal(expected, RegNum(text), 5)
    End Sub

    Private Function Row(ByVal number As String, Optional ByVal latitude As String = "", Optional ByVal longitude As String = "") As zb_old
        Dim zb As New zb_old
        zb.number = number
        zb.latitude = latitude
        zb.longitude = longitude
        zb.elevation = ""
        zb.description = number
        Return zb
    End Function

    <Fact>
    Public Sub LoneRowsBetweenBlankRowsFormTheirOwnGroups()
        Dim clt As New Collection
        For Each zb As zb_old In {Row("A", "1", "2"), Row(""), Row("B", "3", "4"), Row("C", "5", "6"), Row(""), Row("D", "7", "8")}
            clt.Add(zb)
        Next
        Dim groups = FromHeadToTail(clt, "9", "absolute").Cast(Of htAddress)().Select(Function(h) h.Head & "-" & h.Tail & ":" & h.Constr & ":" & h.desc)
        ' Head and Tail are 1-based positions in clt (A at 1, B and C at 3 and 4, D at 6), and
        ' coordinates are written longitude,latitude with the given elevation 9.
        Assert.Equal({"1-1:2,1,9:A", "3-4:4,3,9 6,5,9:B", "6-6:8,7,9:D"}, groups)
        '断线：只有相邻的两个有效点成线，单独的点不成线
        Assert.Equal({"B", "C", ""}, CutLine(clt).Cast(Of zb_old)().Select(Function(z) z.number))
        '矿界：每组回到首点，组间一个空行，末尾没有空行
        Assert.Equal({"A", "A", "", "B", "C", "B", "", "D", "D"}, HeadConTail(clt, "0", "clampToGround").Cast(Of zb_old)().Select(Function(z) z.number))
    End Sub

    <Fact>
    Public Sub PointWebStrMapsTheSixteenSystemIcons()
        Assert.Equal("http://maps.google.com/mapfiles/kml/pushpin/blue-pushpin.png", PointWebStr("sys,101"))
        Assert.Equal("http://maps.google.com/mapfiles/kml/paddle/pink-blank.png", PointWebStr("sys,116"))
        ' A number without a mapping leaves only the kind text.
        Assert.Equal("sys", PointWebStr("sys,117"))
    End Sub

    <Fact>
    Public Sub ColoursRoundTripBetweenSettingAndKmlOrder()
        Assert.Equal("0AB012", TranToGE(ColorTranslator.FromOle(TranRGB("0AB012"))))
        ' FromArgb(8, 255, 64) gives 08FF40, each byte as two hex digits.
        Assert.Equal("08FF40", TranToGE(Color.FromArgb(8, 255, 64)))
        'KML为aabbggrr：RRGGBB前后两字节互换
        Assert.Equal("4080FF", ChangeOrder("FF8040"))
    End Sub
End Class
