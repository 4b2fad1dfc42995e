' Turns the coordinate rows of the main form's grid into point, route or area files.
' RealDataGridData asks for a target file, validates each grid row and copies it into a zb_old
' record, then passes the collection through FormatData to the KML or GPX writer picked by the
' extension and DealType. FormatData converts every latitude and longitude to decimal degrees
' through RegNum. Before that, GeoData and LenGeoData decide, with the user's confirmation,
' whether the values are packed degree.minutes-seconds numbers that must first be rewritten as
' D°M′S″ text. Blank rows are kept as empty records between point groups, trailing blank rows are
' dropped, and most routines report their own exceptions in a message box.
Imports System.Text.RegularExpressions


Module 模块1_数据处理
    '点类
    Public Structure zb_old
        Dim number As String '点号
        Dim latitude As String '纬度
        Dim longitude As String '经度
        Dim elevation As String '高度
        Dim description As String '描述
        Dim annotation As String '不同格式数据文件的附注信息
    End Structure
    '主函数 - 读取datagridview数据
    Public Sub RealDataGridData(ByVal DealType As Byte)
        Dim strFile As String = ""
        Try
            Dim clt1, clt2 As New Collection
            Dim i As Integer
            Dim strName, strSuffix, strTitle As String
            Dim bSuffix, fSuffix As Object
            ' Polygons and the point-line-polygon file are only written as KML, so GPX is not
            ' offered for types 5 and 6.
            If DealType < 5 Then
                FormMain.SaveFileDialog1.Filter = "KML文件(*.kml)|*.kml|GPX文件(*.gpx)|*.gpx"
            Else
                FormMain.SaveFileDialog1.Filter = "KML文件(*.kml)|*.kml"
            End If
            ' The grid's Tag holds the source name used as the base of the default file name; with
            ' no Tag the default name is just the suffix.
            If IsNothing(FormMain.DataGridView1.Tag) Then
                strFile = ""
            Else
                strFile = FormMain.DataGridView1.Tag.ToString()
            End If
            Select Case DealType
                Case 1
                    FormMain.SaveFileDialog1.FileName = strFile + "_地标"
                Case 2
                    FormMain.SaveFileDialog1.FileName = strFile + "_路径"
                Case 3
                    FormMain.SaveFileDialog1.FileName = strFile + "_断线"
                Case 4
                    FormMain.SaveFileDialog1.FileName = strFile + "_矿界"
                Case 5
                    FormMain.SaveFileDialog1.FileName = strFile + "_多边形"
                Case 6
                    FormMain.SaveFileDialog1.FileName = strFile + "_点线面"
            End Select
            FormMain.SaveFileDialog1.ShowDialog()
            strName = FormMain.SaveFileDialog1.FileName
            If FormMain.SaveFileDialog1.FileName = "" Then Exit Sub
            ' The title is the dot-separated part just before the extension, so
            ' "D:\out\site.v2.kml" gives title "v2" and suffix "kml".
            bSuffix = Split(strName, "\")
            fSuffix = Split(bSuffix(UBound(bSuffix)), ".")
            ' Exits only when the chosen name has neither a backslash nor a dot.
            If UBound(bSuffix) = 0 And UBound(fSuffix) = 0 Then Exit Sub
            strTitle = fSuffix(UBound(fSuffix) - 1)
            strSuffix = LCase(fSuffix(UBound(fSuffix)))  '扩展名不分大小写
            With FormMain.DataGridView1
                ' A grid of one or two rows whose first row lacks a number, latitude or longitude
                ' is treated as having nothing imported.
                If (.RowCount = 1 Or .RowCount = 2) AndAlso (.Rows(0).Cells(0).FormattedValue = "" Or .Rows(0).Cells(1).FormattedValue = "" Or .Rows(0).Cells(2).FormattedValue = "") Then
                    MsgBox("您尚未导入任何Excel文件！")
                    Exit Sub
                End If
            End With
            '1.检查数据
            Dim bl As Boolean
            Dim zb As New zb_old
            bl = True
            With FormMain.DataGridView1
                ' Every row is checked before any record is built, so a single half-filled row
                ' aborts the whole export with the rules message.
                For i = 0 To .RowCount - 1
                    If CheckData(.Rows(i).Cells(0).FormattedValue, .Rows(i).Cells(1).FormattedValue, .Rows(i).Cells(2).FormattedValue) = False Then
                        bl = False
                    End If
                Next
            End With
            If bl = False Then
                MsgBox("发现错误" + vbLf + "1、点号、纬度和经度这三个数据缺一不可，高度及描述可以随意留空;" + vbLf + "2、点号、纬度、经度、高度和描述这五个数据可以同时留空，如果同时留空则系统会按照空行对坐标进行分组;" + vbLf + "注：详细信息请参阅说明文档。", vbInformation, "错误")
                Exit Sub
            End If
            With FormMain.DataGridView1
                For i = 0 To .RowCount - 1
                    ' Emptiness is tested on the displayed value, but the raw cell Value is what
                    ' gets stored.
                    If .Rows(i).Cells(0).FormattedValue <> "" Then
                        zb.number = .Rows(i).Cells(0).Value.ToString
                    Else
                        zb.number = ""
                    End If
                    If .Rows(i).Cells(1).FormattedValue <> "" Then
                        zb.latitude = .Rows(i).Cells(1).Value.ToString
                    Else
                        zb.latitude = ""
                    End If
                    If .Rows(i).Cells(2).FormattedValue <> "" Then
                        zb.longitude = .Rows(i).Cells(2).Value.ToString
                    Else
                        zb.longitude = ""
                    End If
                    If .Rows(i).Cells(3).FormattedValue <> "" Then
                        zb.elevation = .Rows(i).Cells(3).Value.ToString
                    Else
                        zb.elevation = ""
                    End If
                    If .Rows(i).Cells(4).FormattedValue <> "" Then
                        zb.description = .Rows(i).Cells(4).Value.ToString
                    Else
                        zb.description = ""
                    End If
                    '赋值
                    clt1.Add(zb, CType(i, String))
                    ' Adding a structure to a Collection boxes a copy, so resetting zb here leaves
                    ' the stored record untouched.
                    zb = Nothing
                Next
            End With
            '2..规整数据
            clt2 = FormatData(clt1)
            '3.按数据类型转换数据
            If strSuffix = "kml" Then
                Select Case DealType
                    Case 1
                        POINT_KML(clt2, strName, strTitle)
                    Case 2
                        ROUTE_KML(clt2, strName, strTitle, 0)
                    Case 3
                        ROUTE_KML(clt2, strName, strTitle, 1)
                    Case 4
                        ROUTE_KML(clt2, strName, strTitle, 2)
                    Case 5
                        AREA_KML(clt2, strName, strTitle, 2)
                    Case 6
                        ALL_KML(clt2, strName, strTitle)
                End Select
            ElseIf strSuffix = "gpx" Then
                Select Case DealType
                    Case 1
                        POINT_GPX(clt2, strName, strTitle)
                    Case 2
                        ROUTE_GPX(clt2, strName, strTitle, 0)
                    Case 3
                        ROUTE_GPX(clt2, strName, strTitle, 1)
                    Case 4
                        ROUTE_GPX(clt2, strName, strTitle, 2)
                End Select
            End If
        Catch ex As Exception
            MsgBox("系统在执行RealDataGridData()函数时出现错误，原因如下：" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub
    '检查数据中没有带的的行
    Public Function CheckData(ByVal strNumber As String, ByVal strLatitude As String, ByVal strLongitude As String) As Boolean
        ' True for a fully blank row (a group separator) or a row with number, latitude and
        ' longitude all present; any mix of filled and empty among these three fails.
        If (strNumber = "" And strLatitude = "" And strLongitude = "") Or (strNumber <> "" And strLatitude <> "" And strLongitude <> "") Then
            Return True
        Else
            Return False
        End If
    End Function
    '格式化数据
    Public Function FormatData(ByVal clt1 As Collection) As Collection
        Try
            Dim clt2, clt3 As New Collection
            Dim bl As Boolean
            bl = GeoData(clt1)
            Dim i As Integer
            Dim strZb As String
            Dim zb As New zb_old
            '去掉两边空值的行
            If bl = True Then
                ' For Each unboxes each structure into zb, so the edits apply only to the copy
                ' added to clt2 and clt1 is left as it was.
                For Each zb In clt1
                    If zb.latitude <> "" And zb.longitude <> "" Then
                        ' Packed value to D°M′S″ text: "39.1234" formats to "39.1234" and becomes
                        ' "39°12′34″"; "120.5" formats to "120.5000" and becomes "120°50′00″".
                        strZb = FormatNumber(zb.latitude, 4)
                        zb.latitude = Split(strZb, ".")(0) + "°" + Mid(Split(strZb, ".")(1), 1, 2) + "′" + Mid(Split(strZb, ".")(1), 3, 2) + "″"
                        strZb = FormatNumber(zb.longitude, 4)
                        zb.longitude = Split(strZb, ".")(0) + "°" + Mid(Split(strZb, ".")(1), 1, 2) + "′" + Mid(Split(strZb, ".")(1), 3, 2) + "″"
                    Else
                        zb.number = ""
                        zb.latitude = ""
                        zb.longitude = ""
                        zb.elevation = ""
                        zb.description = ""
                    End If
                    clt2.Add(zb)
                Next
            End If
            If bl = False Then
                For Each zb In clt1
                    ' Outside the packed format, a row missing its number is also blanked, while
                    ' the packed branch looks only at latitude and longitude.
                    If zb.number = "" Or zb.latitude = "" Or zb.longitude = "" Then
                        zb.number = ""
                        zb.latitude = ""
                        zb.longitude = ""
                        zb.elevation = ""
                        zb.description = ""
                    End If
                    clt2.Add(zb)
                Next
            End If
            For Each zb In clt2
                '格式化度数据
                If zb.latitude <> "" And zb.longitude <> "" Then
                    ' RegNum returns a Double, which is stored back in the String field as its
                    ' text form.
                    zb.latitude = RegNum(zb.latitude)
                    zb.longitude = RegNum(zb.longitude)
                Else
                    zb.number = ""
                    zb.latitude = ""
                    zb.longitude = ""
                    zb.elevation = ""
                    zb.description = ""
                End If
                clt3.Add(zb)
            Next
            clt1 = Nothing
            clt2 = Nothing
            '删除后续的空行
            i = clt3.Count
            zb = clt3(i)
            Do Until Trim(zb.number) <> "" And Trim(zb.latitude) <> "" And Trim(zb.longitude) <> "" And Trim(zb.latitude) <> "0" And Trim(zb.longitude) <> "0"
                clt3.Remove(i)
                i = i - 1
                zb = clt3(i)
            Loop
            '返回数据
            FormatData = clt3
        Catch ex As Exception
            MsgBox("系统在执行FormatData()函数时出现错误，原因如下：" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
            FormatData = Nothing
        End Try
    End Function
    '检查数据确定是否为探矿权格式数据
    Public Function GeoData(ByVal clt1 As Collection) As Boolean
        Try
            Dim zb As New zb_old
            Dim bl1 As Boolean
            Dim msgboxYesNo As MsgBoxResult
            bl1 = True
            For Each zb In clt1
                If zb.latitude <> "" And zb.longitude <> "" Then
                    If LenGeoData(zb.latitude) = False Or LenGeoData(zb.longitude) = False Then
                        bl1 = False
                    End If
                End If
            Next
            ' The confirmation dialog appears only when all values fit the packed pattern, and a
            ' No sends FormatData down the plain conversion path.
            If bl1 = True Then
                msgboxYesNo = MsgBox("系统检测到您输入的数据为探矿权格式，如果确定请选""是""，如果不是则请选""否""", MsgBoxStyle.YesNo, "提示！")
                If msgboxYesNo = MsgBoxResult.Yes Then
                    GeoData = True
                Else
                    GeoData = False
                End If
            Else
                GeoData = False
            End If
        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return False
        End Try
    End Function
    '匹配数据是否符合矿界要求的坐标格式
    Public Function LenGeoData(ByVal str0 As String) As Boolean
        Dim str3, str4, str5 As String
        '度分秒秒显示正则表达式
        Const Const_strLatitude As String = "^(-?\d{1,3})\.?(\d{1,4})?$"
        str3 = Nothing
        str4 = Nothing
        str5 = Nothing
        Try
            LenGeoData = True
            If Regex.IsMatch(str0, Const_strLatitude) = False Then
                LenGeoData = False
                Exit Function
            End If
            Dim gc As GroupCollection = Regex.Match(str0, Const_strLatitude).Groups
            str3 = gc.Item(1).Value '度
            str4 = gc.Item(2).Value   ' 分秒
            ' The value is padded to three integer digits and four decimals so that minutes and
            ' seconds sit at fixed places: "39.1234" becomes "039.1234", giving minutes 12 and
            ' seconds 34, while "39.7" becomes "039.7000", giving minutes 70, which fails.
            str5 = String.Format("{0:000.0000}", CDbl(str0))
            '分和秒是为空的情况下如果分和秒都是小于60的就就行
            If Not str4 = "" Then
                If CLng(Mid(str5, InStr(str5, ".") + 1, 2)) > 60 Or CLng(Right(str5, 2)) > 60 Then LenGeoData = False
            Else
                LenGeoData = True
            End If
        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return False
        End Try
    End Function
    '转换正则表达式
    Public Function RegNum(ByVal str0 As String) As Double
        Dim str1, str2, str3, str4 As String
        '度分秒秒显示正则表达式
        Const Const_strDFMS5 As String = "^(-?)(\d{1,3})°(\d{1,2})′(.+)″$"
        '度显示正则表达式
        Const Const_strDStr As String = "^(-?\d{1,3}\.?\d*?)°$"
        '度显示正则表达式
        Const Const_strDStr1 As String = "^(-?\d{1,3})$"
        '度数显示正则表达式
        Const Const_strDStrnum As String = "^(-?)(\d{0,3})\.?(\d+?)$"
        '正则表达式匹配中国的座标系统
        Const Const_strLatitude As String = "^(-?\d{1,3}):(\d{1,2}):(\d{1,2}\.{0,1}\d{0,9})([NSWE])$"
        str1 = String.Empty
        str2 = String.Empty
        str3 = String.Empty
        str4 = String.Empty
        Dim Bl As Boolean
        Try
            Bl = False
            '度分秒匹配
            If Regex.IsMatch(str0, Const_strDFMS5) = True Then
                Dim gc As GroupCollection = Regex.Match(str0, Const_strDFMS5).Groups
                str1 = gc.Item(1).Value  '符号
                str2 = gc.Item(2).Value   ' 度
                str3 = gc.Item(3).Value   ' 分
                str4 = gc.Item(4).Value   ' 秒
                If str1 = "-" Then
                    ' "39°12′34″" gives 39 + 12/60 + 34/3600 = 39.2094…; a leading minus negates
                    ' the whole sum, not just the degrees.
                    RegNum = (-1) * (Math.Abs(CDbl(str2)) + CDbl(str3) / 60 + (CDbl(str4) / 3600))
                Else
                    RegNum = CDbl(str2) + CDbl(str3) / 60 + (CDbl(str4) / 3600)
                End If
                Bl = True
            End If
            '度显示匹配
            If Bl = False Then
                If Regex.IsMatch(str0, Const_strDStr) Then
                    Dim gc As GroupCollection = Regex.Match(str0, Const_strDStr).Groups
                    str1 = gc.Item(1).Value '度
                    RegNum = CDbl(str1)
                    Bl = True
                End If
            End If
            '度显示匹配
            If Bl = False Then
                If Regex.IsMatch(str0, Const_strDStr1) Then
                    Dim gc As GroupCollection = Regex.Match(str0, Const_strDStr1).Groups
                    str1 = gc.Item(1).Value '度
                    RegNum = CDbl(str1)
                    Bl = True
                End If
            End If
            '度数显示匹配
            If Bl = False Then
                If Regex.IsMatch(str0, Const_strDStrnum) = True Then
                    Dim gc As GroupCollection = Regex.Match(str0, Const_strDStrnum).Groups
                    str1 = gc.Item(1).Value '符号
                    str2 = gc.Item(2).Value   ' 整数部分
                    str3 = gc.Item(3).Value   ' 小数部分
                    ' An empty integer part is read as zero, so ".5" gives 0.5 and "-.5" gives
                    ' -0.5.
                    If str2 = "" Then str2 = "0"
                    If str1 = "-" Then
                        RegNum = (-1) * (CDbl(str2) + CDbl("." + str3))
                    Else
                        RegNum = CDbl(str2) + CDbl("." + str3)
                    End If
                    Bl = True
                End If
            End If
            '正则表达式匹配中国的座标系统
            If Bl = False Then

                If Regex.IsMatch(str0, Const_strLatitude) = True Then
                    Dim gc As GroupCollection = Regex.Match(str0, Const_strLatitude).Groups
                    str1 = gc.Item(1).Value '度
                    str2 = gc.Item(2).Value   ' 分
                    str3 = gc.Item(3).Value
                    str4 = gc.Item(4).Value   ' N or E
                    ' The sign comes from the hemisphere letter, not a minus: "120:30:00W" gives
                    ' -120.5, while "39:12:34.5N" gives 39.2095…
                    If str4 <> "S" And str4 <> "W" Then
                        RegNum = CDbl(str1) + CDbl(str2) / 60 + CDbl(str3) / 3600
                    Else
                        RegNum = (-1) * (CDbl(str1) + CDbl(str2) / 60 + CDbl(str3) / 3600)
                    End If
                    Bl = True
                End If
            End If
        Catch ex As Exception
            ' On a conversion error the result is 0, the same value the trailing-row trim in
            ' FormatData treats as empty.
            MsgBox("系统在执行RegNum()函数时出现错误，原因如下：" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
            RegNum = 0
        End Try
    End Function
    '替换关键字符串,防止输入误差
    Public Function ReplaceString(ByVal str1 As String) As String
        str1 = """"
        ReplaceString = Nothing
    End Function
End Module
