' Turns a collection of surveyed rows (number, latitude, longitude, description) into KML
' documents holding points, lines, polygons or all three. Icon, colour, width and altitude
' settings are read as text from Setting.xml in the startup folder through GetXML. Rows with an
' empty number, latitude or longitude act as separators. FromHeadToTail splits the rows at those
' separators into groups and returns one htAddress per group, holding its first and last row
' position and a space-separated coordinate string. CutLine and HeadConTail can first reshape the
' rows into two-point segments or closed loops. Each public KML routine builds the document as a
' collection of text lines, passes it to WriteUTF8FileClt, and reports success, failure or any
' exception in a message box instead of returning a result.
Imports System.IO
Module 模块2_kml文件

    '***************************************************************************************************
    '*
    '* 子程序1: 生成点的kml文件 Point_kml()
    '* 输入参数:
    '*  传入变量: clt1,sRoot,sFileName
    '*      clt1：存放经纬度、节点值的数据集合
    '*      sRoot:输出的kml文件的全路径及名字
    '*      sFileName:输出的kml文件的名字
    '*      
    '*  外部变量: UserSetting.PointNormalPic,UserSetting.PointActivePic,
    '*      UserSetting.PointNormalRate,UserSetting.PointActiveRate, 
    '*      UserSetting.LabelNormalColor,UserSetting.LabelActiveColor, 
    '*      UserSetting.LabelNormalRate,UserSetting.LabelAvtiveRate, 
    '*      
    '*  获取方法： 从模块8_读写xml.GetXML调用Setting.xml中的参数
    '*      
    '*
    '***************************************************************************************************
    Public Sub POINT_KML(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String)

        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放编码后的数据
        Dim strNormalPic, strActivePic As String   '增加点的图片处理
        Dim strOrderSL As String
        '读取xml中的数据设置
        '模板类
        Dim SettingUser As New UserSetting
        Dim SettingFile As String
        Dim myytCollection As zb_old

        Try
            ' Settings come from Setting.xml in the application's startup folder, not the current
            ' directory. Every value is kept as text and placed into the KML as read.
            SettingFile = System.Windows.Forms.Application.StartupPath & "\" & "Setting.xml"
            SettingUser.PointNormalPic = GetXML("PointNormalPic", SettingFile)
            SettingUser.PointActivePic = GetXML("PointActivePic", SettingFile)
            SettingUser.PointNormalRate = GetXML("PointNormalRate", SettingFile)
            SettingUser.PointActiveRate = GetXML("PointActiveRate", SettingFile)
            ' KML colours are aabbggrr hex. The "FF" put in front fills the alpha byte, so label
            ' colours are written fully opaque, provided ChangeOrder returns the remaining six hex
            ' digits.
            SettingUser.LabelNormalColor = "FF" & ChangeOrder(GetXML("LabelNormalColor", SettingFile))
            SettingUser.LabelActiveColor = "FF" & ChangeOrder(GetXML("LabelActiveColor", SettingFile))
            SettingUser.LabelNormalRate = GetXML("LabelNormalRate", SettingFile)
            SettingUser.LabelAvtiveRate = GetXML("LabelAvtiveRate", SettingFile)
            SettingUser.SeaHeightText = GetXML("SeaHeightText", SettingFile)
            ' The key is SeaHeightCombo, and its value is written unchanged into every
            ' altitudeMode element. It must therefore be a KML altitude mode name such as
            ' clampToGround.
            SettingUser.SeaHeightComboEng = GetXML("SeaHeightCombo", SettingFile)

            '筛选出有效数据集合，放入临时集合中
            For Each myytCollection In clt1
                '仅包含number，lat，lon三个字段为有效，其余异常数据被筛除掉
                If Trim(myytCollection.number) <> "" And myytCollection.latitude <> "" And myytCollection.longitude <> "" And myytCollection.latitude <> "0" And myytCollection.longitude <> "0" Then
                    '所有点都可以连成线
                    clt2.Add(myytCollection)
                End If
            Next

            '确定点的路径 设置 Point 中图片的地址，并从 "\"转为"/"，否则在GE中图片无法打开
            strNormalPic = PointWebStr(SettingUser.PointNormalPic)
            ' The two icon paths are prepared once here and shared by every placemark through the
            ' styles below.
            strActivePic = PointWebStr(SettingUser.PointActivePic)

            ' By this point clt2 holds only rows that meet three conditions: the number is not
            ' blank after Trim, the latitude is neither empty nor the exact string "0", and the
            ' same holds for the longitude. The test compares text, so "0.0" passes while "0" is
            ' dropped. Blank separator rows are dropped as well, so every row left in clt2 becomes
            ' exactly one Placemark.
            clt3.Add("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>")
            ' The gx namespace is declared here because every point placemark below carries a
            ' gx:drawOrder element.
            clt3.Add("<kml xmlns=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:gx=" & Chr(34) & "http://www.google.com/kml/ext/2.2" & Chr(34) & " xmlns:kml=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:atom=" & Chr(34) & "http://www.w3.org/2005/Atom" & Chr(34) & ">")
            clt3.Add("<Document>")

            ' Two styles plus a StyleMap give each point one icon and label look in the normal
            ' state and another when highlighted. Placemarks refer only to point_num1, so both
            ' Style ids must match the styleUrl entries inside that map.
            clt3.Add("    <Style id=" & Chr(34) & "point_color1" & Chr(34) & "> ")
            clt3.Add("        <IconStyle>")
            clt3.Add("            <scale>" & SettingUser.PointNormalRate & "</scale>")
            clt3.Add("            <Icon>")
            clt3.Add("                <href>" & strNormalPic & "</href>")
            clt3.Add("            </Icon>")
            clt3.Add("        </IconStyle>")
            clt3.Add("        <LabelStyle>")
            clt3.Add("            <scale>" & SettingUser.LabelNormalRate & "</scale>")
            clt3.Add("            <color>" & SettingUser.LabelNormalColor & "</color>")
            clt3.Add("        </LabelStyle>")
            clt3.Add("    </Style>")

            clt3.Add("    <Style id=" & Chr(34) & "point_color2" & Chr(34) & "> ")
            clt3.Add("        <IconStyle>")
            clt3.Add("            <scale>" & SettingUser.PointActiveRate & "</scale>")
            clt3.Add("            <Icon>")
            clt3.Add("                <href>" & strActivePic & "</href>")
            clt3.Add("            </Icon>")
            clt3.Add("        </IconStyle>")
            clt3.Add("        <LabelStyle>")
            clt3.Add("            <scale>" & SettingUser.LabelAvtiveRate & "</scale>")
            clt3.Add("            <color>" & SettingUser.LabelActiveColor & "</color>")
            clt3.Add("        </LabelStyle>")
            clt3.Add("    </Style>")

            clt3.Add("    <StyleMap id=" & Chr(34) & "point_num1" & Chr(34) & ">")
            clt3.Add("        <Pair>")
            clt3.Add("            <key>normal</key>")
            clt3.Add("            <styleUrl>#point_color1</styleUrl>")
            clt3.Add("        </Pair>")
            clt3.Add("        <Pair>")
            clt3.Add("            <key>highlight</key>")
            clt3.Add("            <styleUrl>#point_color2</styleUrl>")
            clt3.Add("        </Pair>")
            clt3.Add("    </StyleMap>")

            ' Only the document name, the point names and the descriptions pass through
            ' SecurityElement.Escape, which replaces XML special characters such as < and &.
            ' Values from Setting.xml are inserted unchanged.
            clt3.Add("    <name>" & SecurityElement.Escape(sFileName) & "</name>")

            For Each myytCollection In clt2
                clt3.Add("    <Placemark>")
                clt3.Add("        <name>" & SecurityElement.Escape(myytCollection.number) & "</name>")
                clt3.Add("        <description>" & SecurityElement.Escape(myytCollection.description) & "</description>")
                clt3.Add("        <styleUrl>#point_num1</styleUrl>")
                clt3.Add("        <Point>")
                ' The altitudeMode and the third coordinate both come from the same pair of
                ' settings. For clampToGround or clampToSeaFloor the altitude is written as 0, and
                ' for any other mode SeaHeightText is used, so a row's own elevation never reaches
                ' the file.
                clt3.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                strOrderSL = IIf(SettingUser.SeaHeightComboEng = "clampToGround" Or SettingUser.SeaHeightComboEng = "clampToSeaFloor", "0", SettingUser.SeaHeightText)
                ' KML orders coordinates as longitude, latitude, altitude. A row with latitude
                ' 39.9 and longitude 116.4, under a non-clamped mode with SeaHeightText 50, is
                ' written as 116.4,39.9,50.
                clt3.Add("            <coordinates>" & myytCollection.longitude & "," & myytCollection.latitude & "," & strOrderSL & "</coordinates>")
                clt3.Add("            <gx:drawOrder>1</gx:drawOrder>")
                clt3.Add("        </Point>")
                clt3.Add("    </Placemark>")
            Next
            clt3.Add("</Document>")
            clt3.Add("</kml>")

            '写入文件
            If WriteUTF8FileClt(clt3, sRouteName, True) Then
                ' WriteUTF8FileClt shows its own error box before returning False, so a failed
                ' write produces two messages. An exception while opening the file is not caught
                ' inside that function and arrives in the Catch below instead.
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If

        Catch ex As Exception
            MsgBox("系统在执行POINT_KML()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    '***************************************************************************************************
    '*
    '* 子程序2: 生成线的kml文件 ROUTE_KML()
    '* 输入参数:
    '*  传入变量: clt1, sRoot,sFileName,pBH 
    '*          clt1：存放经纬度、节点值的数据集合
    '*          sRoot:输出的kml文件的全路径及名字
    '*          sFileName:输出的kml文件的名字
    '*          pBH:1 拆分直接连接端头，例如 6.1,6.2,7.1,7.2,7.3,6.3～100,500,200 
    '*          pBH:2 连接端头并首尾相连，例如 6.1,6.2,7.1,7.2,7.3,6.3,6.1～100,500,200,100 
    '*          pBH:其他 普通模式，不需要拆分连结 
    '*
    '*  外部变量:  UserSetting.LineNormalColor, UserSetting.LineActiveColor, 
    '*      UserSetting.LineNormalWidth, UserSetting.LineActiveWidth
    '*  获取方法： 从Setting.xml调用
    '*      
    '***************************************************************************************************
    Public Sub ROUTE_KML(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String, ByVal pBH As Long)
        ' Unlike POINT_KML, rows are not filtered here. Invalid rows stay in place and act as
        ' group separators inside FromHeadToTail.
        Dim SettingUser As New UserSetting          '模板
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放头尾相连后的数据
        Dim clt4 As New Collection      '存放编码后的数据
        Dim ht0 As htAddress                   '存放单个值
        Dim strRouteNumber, SettingFile As String
        Dim ii As Integer

        Try

            '设置点线的读取
            'Setting模板设置的路径
            SettingFile = System.Windows.Forms.Application.StartupPath & "\" & "Setting.xml"
            ' Line colours receive the same "FF" alpha prefix as label colours, and widths are
            ' copied as text into the width elements.
            SettingUser.LineNormalColor = "FF" & ChangeOrder(GetXML("LineNormalColor", SettingFile))
            SettingUser.LineActiveColor = "FF" & ChangeOrder(GetXML("LineActiveColor", SettingFile))
            SettingUser.LineNormalWidth = GetXML("LineNormalWidth", SettingFile)
            SettingUser.LineActiveWidth = GetXML("LineActiveWidth", SettingFile)
            SettingUser.SeaHeightText = GetXML("SeaHeightText", SettingFile)
            SettingUser.SeaHeightComboEng = GetXML("SeaHeightCombo", SettingFile)

            '单条GPS线路不存在
            If clt1.Count = 1 Then
                ' Both size checks look at the raw input before any reshaping. A two-row input
                ' passes them even if both rows are blank separators, and is left for the helpers
                ' below to handle.
                MsgBox("单点无法连接成线！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            If clt1.Count = 0 Then
                MsgBox("无数据！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            '对线进行拆分
            Select Case pBH
                Case 1  '将线拆分，并提取断线首尾
                    ' Mode 1 turns every pair of adjacent valid rows into its own two-point group.
                    ' Rows A,B,C therefore give the segments A-B and B-C rather than one path
                    ' A-B-C.
                    clt2 = 模块2_kml文件.CutLine(clt1)
                Case 2  '将线拆分，并提取断线首尾, 并在尾部加上头部
                    ' Mode 2 closes each group by repeating its first row after its last, so
                    ' groups A,B and C,D,E become A,B,A and C,D,E,C. The altitude settings are
                    ' passed because HeadConTail finds the groups by calling FromHeadToTail.
                    clt2 = HeadConTail(clt1, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)
                Case Else  '不需要拆分
                    ' Any other pBH value keeps the rows as given, so each run of valid rows
                    ' between blank separators becomes one open line.
                    clt2 = clt1
            End Select

            ' Each htAddress returned here becomes one LineString, so there is one Line placemark
            ' per group. If a helper above returned Nothing after its own message, the use of clt3
            ' below throws and ends in this method's Catch.
            clt3 = FromHeadToTail(clt2, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)   '把从每个节点处连接成线
            clt4.Add("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>")
            clt4.Add("<kml xmlns=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:gx=" & Chr(34) & "http://www.google.com/kml/ext/2.2" & Chr(34) & " xmlns:kml=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:atom=" & Chr(34) & "http://www.w3.org/2005/Atom" & Chr(34) & ">")
            clt4.Add("<Document>")

            clt4.Add("    <Style id=" & Chr(34) & "line_color1" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.LineNormalColor & "</color>")
            clt4.Add("            <width>" & SettingUser.LineNormalWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <Style id=" & Chr(34) & "line_color2" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.LineActiveColor & "</color>")
            clt4.Add("            <width>" & SettingUser.LineActiveWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <StyleMap id=" & Chr(34) & "line_num1" & Chr(34) & ">")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>normal</key>")
            clt4.Add("            <styleUrl>#line_color1</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>highlight</key>")
            clt4.Add("            <styleUrl>#line_color2</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("    </StyleMap>")

            clt4.Add("    <name>" & SecurityElement.Escape(sFileName) & "</name>")
            '所有点都可以连成线
            For ii = 1 To clt3.Count
                ht0 = clt3(ii)

                ' Lines are numbered from 1 in group order rather than named after row numbers.
                ' The description comes from the group's first row.
                strRouteNumber = "Line" & ii

                clt4.Add("    <Placemark>")
                clt4.Add("        <name>" & strRouteNumber & "</name>")
                clt4.Add("        <description>" & SecurityElement.Escape(ht0.desc) & "</description>")
                clt4.Add("        <styleUrl>#line_num1</styleUrl>")
                clt4.Add("        <LineString>")
                clt4.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                clt4.Add("            <coordinates>")
                ' Constr already holds the whole group as space-separated
                ' longitude,latitude,altitude tuples, which is the text form KML reads inside a
                ' coordinates element.
                clt4.Add("                " & ht0.Constr)
                clt4.Add("            </coordinates>")
                clt4.Add("        </LineString>")
                clt4.Add("    </Placemark>")
            Next
            clt4.Add("</Document>")
            clt4.Add("</kml>")

            '写入文件
            If WriteUTF8FileClt(clt4, sRouteName, True) Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            MsgBox("系统在执行ROUTE_KML()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    '***************************************************************************************************
    '*
    '* 子程序3: 生成区的kml文件 AREA_KML()
    '* 输入参数:
    '*  传入变量: clt1, sRoot,sFileName
    '*          clt1：存放经纬度、节点值的数据集合
    '*          sRoot:输出的kml文件的全路径及名字
    '*          sFileName:输出的kml文件的名字
    '*          
    '*          pBH:1 拆分直接连接端头，例如 6.1,6.2,7.1,7.2,7.3,6.3～100,500,200 
    '*          pBH:2 连接端头并首尾相连，例如 6.1,6.2,7.1,7.2,7.3,6.3,6.1～100,500,200,100 
    '*          pBH:其他 普通模式，不需要拆分连结 
    '*
    '*  外部变量: UserSetting.AreaNormalColor, UserSetting.AreaActiveColor, 
    '*      UserSetting.OutlineColor, UserSetting.OutlineWidth
    '*  获取方法： 从Setting.xml调用
    '*      
    '*
    '***************************************************************************************************
    Public Sub AREA_KML(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String, ByVal pBH As Long)
        Dim SettingUser As New UserSetting      '模板
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放头尾相连后的数据
        Dim clt4 As New Collection      '存放编码后的数据
        Dim ht0 As htAddress
        Dim strRangeNumber, SettingFile As String
        Dim ii, jj As Integer
        Dim mytCollection1, mytCollection2 As zb_old

        Try

            '设置点线的读取
            'Setting模板设置的路径
            SettingFile = System.Windows.Forms.Application.StartupPath & "\" & "Setting.xml"
            SettingUser.AreaNormalColor = "FF" & ChangeOrder(GetXML("AreaNormalColor", SettingFile))
            SettingUser.AreaActiveColor = "FF" & ChangeOrder(GetXML("AreaActiveColor", SettingFile))
            SettingUser.OutlineColor = "FF" & ChangeOrder(GetXML("OutlineColor", SettingFile))
            SettingUser.OutlineWidth = GetXML("OutlineWidth", SettingFile)
            SettingUser.SeaHeightText = GetXML("SeaHeightText", SettingFile)
            SettingUser.SeaHeightComboEng = GetXML("SeaHeightCombo", SettingFile)

            '单条GPS线路不存在
            If clt1.Count = 1 Then
                ' These checks mirror ROUTE_KML and run on the raw row count before any reshaping.
                MsgBox("单点无法连接成区！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            If clt1.Count = 0 Then
                MsgBox("无数据！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            '对线进行拆分
            Select Case pBH
                Case 1  '将线拆分，并提取断线首尾
                    clt2 = 模块2_kml文件.CutLine(clt1)
                Case 2  '将线拆分，并提取断线首尾, 并在尾部加上头部
                    ' Mode 2 is the only choice that makes each ring's last coordinate equal to
                    ' its first, as a KML LinearRing is defined. With the other modes the ring
                    ' text ends at the group's last row.
                    clt2 = HeadConTail(clt1, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)
                Case Else  '不需要拆分
                    clt2 = clt1
            End Select

            '计算组数，方便生成区
            ii = 1
            '对于第一个点和最后一个点，还要连接到第一点
            For jj = 2 To clt2.Count

                mytCollection1 = clt2(jj)
                mytCollection2 = clt2(jj - 1)

                If mytCollection1.number <> "" And mytCollection1.latitude <> "" And mytCollection1.longitude <> "" And mytCollection2.number = "" And mytCollection2.latitude = "" And mytCollection2.longitude = "" Then
                    ii = ii + 1
                End If
            Next

            ' Each group becomes the outer boundary of one Polygon. The placemark loop below
            ' reuses ii as its counter and numbers the areas Area1, Area2 and so on in group
            ' order.
            clt3 = FromHeadToTail(clt2, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)   '把从每个节点处连接成线

            clt4.Add("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>")
            clt4.Add("<kml xmlns=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:gx=" & Chr(34) & "http://www.google.com/kml/ext/2.2" & Chr(34) & " xmlns:kml=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:atom=" & Chr(34) & "http://www.w3.org/2005/Atom" & Chr(34) & ">")
            clt4.Add("<Document>")

            ' Both area styles share OutlineColor and OutlineWidth for the border, so only the
            ' fill colour changes between the normal and highlighted states.
            clt4.Add("    <Style id=" & Chr(34) & "area_color1" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.OutlineColor & "</color>")
            clt4.Add("            <width>" & SettingUser.OutlineWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("        <PolyStyle>")
            clt4.Add("            <color>" & SettingUser.AreaNormalColor & "</color>")
            clt4.Add("            <outline>1</outline>")
            clt4.Add("        </PolyStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <Style id=" & Chr(34) & "area_color2" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.OutlineColor & "</color>")
            clt4.Add("            <width>" & SettingUser.OutlineWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("        <PolyStyle>")
            clt4.Add("            <color>" & SettingUser.AreaActiveColor & "</color>")
            clt4.Add("            <outline>1</outline>")
            clt4.Add("        </PolyStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <StyleMap id=" & Chr(34) & "area_num1" & Chr(34) & ">")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>normal</key>")
            clt4.Add("            <styleUrl>#area_color1</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>highlight</key>")
            clt4.Add("            <styleUrl>#area_color2</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("    </StyleMap>")

            clt4.Add("    <name>" & SecurityElement.Escape(sFileName) & "</name>")
            For ii = 1 To clt3.Count
                ht0 = clt3(ii)
                strRangeNumber = "Area" & ii

                clt4.Add("    <Placemark>")
                ' Unlike line placemarks, area placemarks carry no description element.
                clt4.Add("        <name>" & strRangeNumber & "</name>")
                clt4.Add("        <styleUrl>#area_num1</styleUrl>")
                clt4.Add("        <Polygon>")
                ' tessellate lets the border follow the terrain when the altitude mode clamps the
                ' shape to the ground. The altitudes inside Constr come from the same setting as
                ' the altitudeMode written here.
                clt4.Add("            <tessellate>1</tessellate>")
                clt4.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                clt4.Add("            <outerBoundaryIs>")
                clt4.Add("                <LinearRing>")
                clt4.Add("                    <coordinates>")
                ' The polygon has only an outer boundary, and its ring is the same Constr text
                ' that a line placemark for this group would receive.
                clt4.Add("                        " & ht0.Constr)
                clt4.Add("                    </coordinates>")
                clt4.Add("                </LinearRing>")
                clt4.Add("            </outerBoundaryIs>")
                clt4.Add("        </Polygon>")
                clt4.Add("    </Placemark>")
            Next
            clt4.Add("</Document>")
            clt4.Add("</kml>")

            '写入文件
            If WriteUTF8FileClt(clt4, sRouteName, True) Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            MsgBox("系统在执行AREA_KML()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try

    End Sub

    '***************************************************************************************************
    '*
    '* 子程序4: 生成点线区的kml文件 ALL_KML()
    '* 输入参数:  
    '*  传入变量: clt1, sRoot,sFileName
    '*          clt1：存放经纬度、节点值的数据集合
    '*          sRoot:输出的kml文件的全路径及名字
    '*          sFileName:输出的kml文件的名字
    '*      
    '*  外部变量: UserSetting.PointNormalPic, UserSetting.PointActivePic, 
    '*      UserSetting.PointNormalRate, UserSetting.PointActiveRate, 
    '*      UserSetting.LabelNormalColor, UserSetting.LabelActiveColor, 
    '*      UserSetting.LabelNormalRate, UserSetting.LabelAvtiveRate, 
    '*      UserSetting.LineNormalColor, UserSetting.LineActiveColor, 
    '*      UserSetting.LineNormalWidth, UserSetting.LineActiveWidth, 
    '*      UserSetting.AreaNormalColor, UserSetting.AreaActiveColor
    '*  获取方法： 从Setting.xml调用
    '*
    '***************************************************************************************************
    Public Sub ALL_KML(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String)

        ' Always closes groups through HeadConTail; there is no pBH choice. Writes the points
        ' first, then the Line placemarks, then the Area placemarks, the lines and areas built
        ' from the same closed groups.
        Dim SettingUser As New UserSetting       '模板
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放头尾相连后的数据
        Dim clt4 As New Collection      '存放编码后的数据
        Dim ht0 As htAddress
        Dim strRouteNumber As String
        Dim strRangeNumber As String
        Dim ii, jj As Integer
        Dim strNormalPic, strActivePic As String   '增加点的图片处理
        Dim strOrderSL As String
        Dim SettingFile As String
        Dim myytCollection1, myytCollection2 As zb_old

        Try

            '设置点线的读取
            'Setting模板设置的路径
            SettingFile = System.Windows.Forms.Application.StartupPath & "\" & "Setting.xml"
            ' This routine reads the point, line and area settings together, because one document
            ' carries all three style sets.
            SettingUser.PointNormalPic = GetXML("PointNormalPic", SettingFile)
            SettingUser.PointActivePic = GetXML("PointActivePic", SettingFile)
            SettingUser.PointNormalRate = GetXML("PointNormalRate", SettingFile)
            SettingUser.PointActiveRate = GetXML("PointActiveRate", SettingFile)
            SettingUser.LabelNormalColor = "FF" & ChangeOrder(GetXML("LabelNormalColor", SettingFile))
            SettingUser.LabelActiveColor = "FF" & ChangeOrder(GetXML("LabelActiveColor", SettingFile))
            SettingUser.LabelNormalRate = GetXML("LabelNormalRate", SettingFile)
            SettingUser.LabelAvtiveRate = GetXML("LabelAvtiveRate", SettingFile)
            SettingUser.SeaHeightText = GetXML("SeaHeightText", SettingFile)
            SettingUser.SeaHeightComboEng = GetXML("SeaHeightCombo", SettingFile)

            SettingUser.LineNormalColor = "FF" & ChangeOrder(GetXML("LineNormalColor", SettingFile))
            SettingUser.LineActiveColor = "FF" & ChangeOrder(GetXML("LineActiveColor", SettingFile))
            SettingUser.LineNormalWidth = GetXML("LineNormalWidth", SettingFile)
            SettingUser.LineActiveWidth = GetXML("LineActiveWidth", SettingFile)

            SettingUser.AreaNormalColor = "FF" & ChangeOrder(GetXML("AreaNormalColor", SettingFile))
            SettingUser.AreaActiveColor = "FF" & ChangeOrder(GetXML("AreaActiveColor", SettingFile))
            SettingUser.OutlineColor = "FF" & ChangeOrder(GetXML("OutlineColor", SettingFile))
            SettingUser.OutlineWidth = GetXML("OutlineWidth", SettingFile)

            '单条GPS线路不存在
            If clt1.Count = 1 Then
                MsgBox("单点无法连接成线和面！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            If clt1.Count = 0 Then
                MsgBox("无数据！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            '连接端头
            clt2 = 模块2_kml文件.HeadConTail(clt1, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)
            '计算组数，方便生成区
            ii = 1
            '对于第一个点和最后一个点，还要连接到第一点
            For jj = 2 To clt2.Count

                myytCollection1 = clt2(jj)
                myytCollection2 = clt2(jj - 1)

                If myytCollection1.number <> "" And myytCollection1.latitude <> "" And myytCollection1.longitude <> "" And myytCollection2.number = "" And myytCollection2.latitude = "" And myytCollection2.longitude = "" Then
                    ii = ii + 1
                End If
            Next

            '取出头尾组合
            clt3 = FromHeadToTail(clt2, SettingUser.SeaHeightText, SettingUser.SeaHeightComboEng)


            '确定点的路径 设置 Point 中图片的地址，并从 "\"转为"/"，否则在GE中图片无法打开
            strNormalPic = PointWebStr(SettingUser.PointNormalPic)
            strActivePic = PointWebStr(SettingUser.PointActivePic)

            ' All style blocks are written before any Placemark. Each map id (point_num1,
            ' line_num1, area_num1) must match the styleUrl used by its placemark loop further
            ' down.
            clt4.Add("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>")
            clt4.Add("<kml xmlns=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:gx=" & Chr(34) & "http://www.google.com/kml/ext/2.2" & Chr(34) & " xmlns:kml=" & Chr(34) & "http://www.opengis.net/kml/2.2" & Chr(34) & " xmlns:atom=" & Chr(34) & "http://www.w3.org/2005/Atom" & Chr(34) & ">")
            clt4.Add("<Document>")

            clt4.Add("    <Style id=" & Chr(34) & "point_color1" & Chr(34) & "> ")
            clt4.Add("        <IconStyle>")
            clt4.Add("            <scale>" & SettingUser.PointNormalRate & "</scale>")
            clt4.Add("            <Icon>")
            clt4.Add("                <href>" & strNormalPic & "</href>")
            clt4.Add("            </Icon>")
            clt4.Add("        </IconStyle>")
            clt4.Add("        <LabelStyle>")
            clt4.Add("            <scale>" & SettingUser.LabelNormalRate & "</scale>")
            clt4.Add("            <color>" & SettingUser.LabelNormalColor & "</color>")
            clt4.Add("        </LabelStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <Style id=" & Chr(34) & "point_color2" & Chr(34) & "> ")
            clt4.Add("        <IconStyle>")
            clt4.Add("            <scale>" & SettingUser.PointActiveRate & "</scale>")
            clt4.Add("            <Icon>")
            clt4.Add("                <href>" & strActivePic & "</href>")
            clt4.Add("            </Icon>")
            clt4.Add("        </IconStyle>")
            clt4.Add("        <LabelStyle>")
            clt4.Add("            <scale>" & SettingUser.LabelAvtiveRate & "</scale>")
            clt4.Add("            <color>" & SettingUser.LabelActiveColor & "</color>")
            clt4.Add("        </LabelStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <StyleMap id=" & Chr(34) & "point_num1" & Chr(34) & ">")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>normal</key>")
            clt4.Add("            <styleUrl>#point_color1</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>highlight</key>")
            clt4.Add("            <styleUrl>#point_color2</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("    </StyleMap>")

            clt4.Add("    <name>" & SecurityElement.Escape(sFileName) & "</name>")


            clt4.Add("    <Style id=" & Chr(34) & "line_color1" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.LineNormalColor & "</color>")
            clt4.Add("            <width>" & SettingUser.LineNormalWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <Style id=" & Chr(34) & "line_color2" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.LineActiveColor & "</color>")
            clt4.Add("            <width>" & SettingUser.LineActiveWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <StyleMap id=" & Chr(34) & "line_num1" & Chr(34) & ">")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>normal</key>")
            clt4.Add("            <styleUrl>#line_color1</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>highlight</key>")
            clt4.Add("            <styleUrl>#line_color2</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("    </StyleMap>")

            clt4.Add("    <Style id=" & Chr(34) & "area_color1" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.OutlineColor & "</color>")
            clt4.Add("            <width>" & SettingUser.OutlineWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("        <PolyStyle>")
            clt4.Add("            <color>" & SettingUser.AreaNormalColor & "</color>")
            clt4.Add("            <outline>1</outline>")
            clt4.Add("        </PolyStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <Style id=" & Chr(34) & "area_color2" & Chr(34) & "> ")
            clt4.Add("        <LineStyle>")
            clt4.Add("            <color>" & SettingUser.OutlineColor & "</color>")
            clt4.Add("            <width>" & SettingUser.OutlineWidth & "</width>")
            clt4.Add("        </LineStyle>")
            clt4.Add("        <PolyStyle>")
            clt4.Add("            <color>" & SettingUser.AreaActiveColor & "</color>")
            clt4.Add("            <outline>1</outline>")
            clt4.Add("        </PolyStyle>")
            clt4.Add("    </Style>")

            clt4.Add("    <StyleMap id=" & Chr(34) & "area_num1" & Chr(34) & ">")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>normal</key>")
            clt4.Add("            <styleUrl>#area_color1</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("        <Pair>")
            clt4.Add("            <key>highlight</key>")
            clt4.Add("            <styleUrl>#area_color2</styleUrl>")
            clt4.Add("        </Pair>")
            clt4.Add("    </StyleMap>")

            ' Points are taken from the rows as given, so the head row that HeadConTail repeats
            ' is written once; blank separator rows fail this test and are not written as points.
            For Each myytCollection1 In clt1
                ' Unlike the filter in POINT_KML, this test does not Trim the number and keeps
                ' coordinates equal to "0". A row whose number is only spaces, or whose latitude
                ' is "0", is written as a point here but dropped there.
                If myytCollection1.number <> "" And myytCollection1.longitude <> "" And myytCollection1.latitude <> "" Then
                    clt4.Add("    <Placemark>")
                    clt4.Add("        <name>" & SecurityElement.Escape(myytCollection1.number) & "</name>")
                    clt4.Add("        <description>" & SecurityElement.Escape(myytCollection1.description) & "</description>")
                    clt4.Add("        <styleUrl>#point_num1</styleUrl>")
                    clt4.Add("        <Point>")
                    clt4.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                    ' The altitude rule is the same as in POINT_KML: clamped modes force 0, and
                    ' any other mode uses SeaHeightText for every point.
                    strOrderSL = IIf(SettingUser.SeaHeightComboEng = "clampToGround" Or SettingUser.SeaHeightComboEng = "clampToSeaFloor", "0", SettingUser.SeaHeightText)
                    clt4.Add("            <coordinates>" & myytCollection1.longitude & "," & myytCollection1.latitude & "," & strOrderSL & "</coordinates>")
                    clt4.Add("            <gx:drawOrder>1</gx:drawOrder>")
                    clt4.Add("        </Point>")
                    clt4.Add("    </Placemark>")
                End If
            Next

            '所有点都可以连成线
            For ii = 1 To clt3.Count
                ht0 = clt3(ii)

                ' Line k here and Area k below come from the same clt3 entry, so their numbers
                ' pair up group by group. Each line ends back at its first point because the
                ' groups were closed beforehand.
                strRouteNumber = "Line" & ii

                clt4.Add("    <Placemark>")
                clt4.Add("        <name>" & strRouteNumber & "</name>")
                clt4.Add("        <description>" & SecurityElement.Escape(ht0.desc) & "</description>")
                clt4.Add("        <styleUrl>#line_num1</styleUrl>")
                clt4.Add("        <LineString>")
                clt4.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                clt4.Add("            <coordinates>")
                clt4.Add("                " & ht0.Constr)
                clt4.Add("            </coordinates>")
                clt4.Add("        </LineString>")
                clt4.Add("    </Placemark>")
            Next

            ' Areas reuse the ring text of the matching line and, as in AREA_KML, carry no
            ' description.
            For ii = 1 To clt3.Count
                ht0 = clt3(ii)
                strRangeNumber = "Area" & ii

                clt4.Add("    <Placemark>")
                clt4.Add("        <name>" & strRangeNumber & "</name>")
                clt4.Add("        <styleUrl>#area_num1</styleUrl>")
                clt4.Add("        <Polygon>")
                clt4.Add("            <tessellate>1</tessellate>")
                clt4.Add("            <altitudeMode>" & SettingUser.SeaHeightComboEng & "</altitudeMode>")
                clt4.Add("            <outerBoundaryIs>")
                clt4.Add("                <LinearRing>")
                clt4.Add("                    <coordinates>")
                clt4.Add("                        " & ht0.Constr)
                clt4.Add("                    </coordinates>")
                clt4.Add("                </LinearRing>")
                clt4.Add("            </outerBoundaryIs>")
                clt4.Add("        </Polygon>")
                clt4.Add("    </Placemark>")
            Next
            clt4.Add("</Document>")
            clt4.Add("</kml>")

            '写入文件
            If WriteUTF8FileClt(clt4, sRouteName, True) Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            MsgBox("系统在执行ALL_KML()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try

    End Sub

    '***************************************************************************************************
    '*
    '* 函数1: 处理点线区数据，端点连接 CutLine()
    '* 输入参数:
    '*  传入变量: clt1：存放经纬度、节点值的数据集合
    '*      
    '*  
    '***************************************************************************************************
    Public Function CutLine(ByVal clt1 As Collection) As Collection
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim ii As Integer
        ' Every field of the null row is empty, and that is exactly what FromHeadToTail treats as
        ' a group separator.
        Dim mytCollectionNull, mytCollection1, mytCollection2 As New zb_old

        Try
            mytCollectionNull.number = ""
            mytCollectionNull.latitude = ""
            mytCollectionNull.longitude = ""
            mytCollectionNull.elevation = ""
            mytCollectionNull.description = ""

            ' Each adjacent pair of valid rows is copied as a separate two-row segment, so an
            ' inner row appears twice: A,B,C becomes A,B,blank,B,C. A pair that includes a blank
            ' row is skipped, so A,B,blank,C,D comes out as A,B,blank,C,D.
            For ii = 1 To clt1.Count - 1
                mytCollection1 = clt1(ii)
                mytCollection2 = clt1(ii + 1)
                If mytCollection1.number <> "" And mytCollection1.latitude <> "" And mytCollection1.longitude <> "" And (mytCollection2.number <> "" And mytCollection2.latitude <> "" And mytCollection2.longitude <> "") Then
                    '将断线前的一个点放入
                    clt2.Add(mytCollection1)
                    '将断线后的一个点放入
                    clt2.Add(mytCollection2)
                    ' The separator is left out only when the pair ends at the last input row. If
                    ' the final pair is not valid, the output can still end in a separator;
                    ' FromHeadToTail handles that by taking the last group's tail from the last
                    ' valid row.
                    If ii <> clt1.Count - 1 Then
                        '最后一个点不用增加空行
                        clt2.Add(mytCollectionNull)
                    End If
                End If
            Next
            '返回值
            CutLine = clt2

        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
            ' Callers receive Nothing, and the next step that reads the rows then fails inside its
            ' own Catch.
            CutLine = Nothing
        End Try
    End Function

    '***************************************************************************************************
    '*
    '* 函数2: 处理点线区数据，端点循环连接 HeadConTail()
    '* 输入参数:
    '*  传入变量: clt1：存放经纬度、节点值的数据集合
    '*      SeaHeightText：设置的默认海拔值
    '*      SeaHeightComboEng：设置的默认海拔值采用哪种类型
    '*      
    '*  
    '***************************************************************************************************
    Public Function HeadConTail(ByVal clt1 As Collection, ByVal SeaHeightText As String, ByVal SeaHeightComboEng As String) As Collection
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放筛选后的数据
        Dim ht0 As htAddress
        Dim ii, jj As Integer
        Dim mytCollection1, mytCollection2, mytCollectionNull As New zb_old

        Try
            '先把线断开，每一段放入clt2中
            clt2 = FromHeadToTail(clt1, SeaHeightText, SeaHeightComboEng)
            mytCollectionNull.number = ""
            mytCollectionNull.latitude = ""
            mytCollectionNull.longitude = ""
            mytCollectionNull.elevation = ""
            mytCollectionNull.description = ""

            For ii = 1 To clt2.Count
                ht0 = clt2.Item(ii)
                ' The group's rows are copied from clt1 by position, followed by its first row
                ' again. With groups (1,2) and (4,6) over rows A,B,blank,C,D,E, the result is
                ' A,B,A,blank,C,D,E,C.
                For jj = ht0.Head To ht0.Tail
                    mytCollection1 = clt1.Item(jj)
                    clt3.Add(mytCollection1)  '先加入上一个点
                Next

                mytCollection2 = clt1.Item(ht0.Head)
                clt3.Add(mytCollection2)    '接着加入比较后一个点
                ' No separator follows the last group, so the output never ends in a blank row,
                ' and every group starts and ends with its head row.
                If ii <> clt2.Count Then
                    '最后一个点不用增加空行
                    clt3.Add(mytCollectionNull)
                End If
            Next

            ' Setting the ByVal parameter to Nothing clears only the local reference; the caller's
            ' collection variable is untouched.
            clt1 = Nothing
            clt2 = Nothing
            HeadConTail = clt3

        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
            HeadConTail = Nothing
        End Try

    End Function

    '***************************************************************************************************
    '*
    '* 函数3: 处理点线区数据，端点循环连接 FromHeadToTail()
    '* 输入参数:
    '*  传入变量: clt1：存放经纬度、节点值的数据集合
    '*      SeaHeightText：设置的默认海拔值
    '*      SeaHeightComboEng：设置的默认海拔值采用哪种类型
    '*      
    '*  
    '***************************************************************************************************
    Public Function FromHeadToTail(ByVal clt1 As Collection, ByVal SeaHeightText As String, ByVal SeaHeightComboEng As String) As Collection

        Dim vTemp As Object
        Dim ht0 As New htAddress
        Dim clt2 As New Collection      '存放筛选后的数据
        Dim clt3 As New Collection      '存放头尾组合后的数据
        Dim ii, ir, kk As Integer
        ' nCount starts at 1 on the assumption that row 1 opens the first group. The check before
        ' the counting loop lowers it to 0 when row 1 is a blank separator.
        Dim nCount As Integer = 1
        Dim constr As String
        Dim mytCollection, mytCollection1, mytCollection2 As zb_old

        Try
            'clt2中放入处理后的数据，无效数据各字段清空
            For Each mytCollection In clt1
                ' A valid row gets its elevation replaced: 0 for clampToGround or clampToSeaFloor,
                ' SeaHeightText otherwise. Any other row has every field cleared, so the separator
                ' tests below only need to look at number, latitude and longitude.
                If mytCollection.number <> "" And mytCollection.latitude <> "" And mytCollection.longitude <> "" Then
                    If SeaHeightComboEng = "clampToGround" Or SeaHeightComboEng = "clampToSeaFloor" Then
                        mytCollection.elevation = "0"
                    Else
                        mytCollection.elevation = SeaHeightText
                    End If
                Else
                    mytCollection.number = ""
                    mytCollection.latitude = ""
                    mytCollection.longitude = ""
                    mytCollection.elevation = ""
                    mytCollection.description = ""
                End If
                ' Every row is added, whether valid or not, so positions here match positions in
                ' clt1. HeadConTail relies on this when it reads clt1 by these positions.
                clt2.Add(mytCollection)
            Next

            ' A single row forms one group whose head and tail are both 1, and no separator search
            ' is done.
            If clt2.Count = 1 Then
                mytCollection = clt2.Item(1)
                ht0.Head = 1
                ht0.Tail = 1    '头尾都是同一个点
                ht0.desc = mytCollection.description
                ht0.Constr = Trim(mytCollection.longitude) & "," & Trim(mytCollection.latitude) & "," & Trim(mytCollection.elevation)
                clt3.Add(ht0)
            Else
                '计算组数：前一个点为空的有效点是新的一组；首行为空行时第1行不是组头
                If clt2.Count > 1 AndAlso clt2(1).number = "" Then nCount = 0
                ' A group starts at a valid row whose previous row is blank. Rows A,B,blank,C,D,E
                ' give nCount = 2: row 1 plus C at row 4.
                For ii = 2 To clt2.Count
                    mytCollection = clt2(ii)
                    mytCollection1 = clt2(ii - 1)   '前一个点结构
                    If mytCollection.number <> "" And mytCollection.latitude <> "" And mytCollection.longitude <> "" And (mytCollection1.number = "" And mytCollection1.latitude = "" And mytCollection1.longitude = "") Then
                        nCount = nCount + 1
                    End If
                Next
                ' The array has one row per group: column 0 is the head position, 1 the tail, 2
                ' the coordinate text and 3 the description. If no row is valid, nCount stays 0,
                ' the array has no rows and the next assignment throws, so that input ends in the
                ' Catch and Nothing is returned.
                vTemp = New Object(nCount - 1, 3) {}    '临时数组：头、尾、经纬度组合、节点描述
                ' Row 1 is assumed to be the first head and is stored at index 0, and heads found
                ' later fill from index 1. When row 1 is blank, ir starts at 0 so that the first
                ' head found replaces this default.
                vTemp(0, 0) = 1  '第一组的头
                ir = 1  '统计可变数组的行数
                If clt2.Count > 1 AndAlso clt2(1).number = "" Then ir = 0  '首行为空行时，第一组的头由下面找出
                '先把各组的头找出来
                For ii = 2 To clt2.Count
                    mytCollection1 = clt2(ii)
                    mytCollection2 = clt2(ii - 1)   '前一个点结构
                    If mytCollection1.number <> "" And mytCollection1.latitude <> "" And mytCollection1.longitude <> "" And (mytCollection2.number = "" And mytCollection2.latitude = "" And mytCollection2.longitude = "") Then
                        vTemp(ir, 0) = ii  '第组头
                        ir = ir + 1
                    End If
                Next
                ' The last group's tail defaults to the final row. The tail search below
                ' overwrites it only when a blank row follows that group, so rows A,B,blank end
                ' with tail 2, not 3.
                vTemp(nCount - 1, 1) = clt2.Count  '最后一组的尾
                ir = 0
                '找出各组的尾巴
                For ii = 1 To clt2.Count - 1    '最后一个数据不参加查询 
                    mytCollection1 = clt2(ii)
                    mytCollection2 = clt2(ii + 1)   '后一个点结构
                    If mytCollection1.number <> "" And mytCollection1.latitude <> "" And mytCollection1.longitude <> "" And (mytCollection2.number = "" And mytCollection2.latitude = "" And mytCollection2.longitude = "") Then
                        vTemp(ir, 1) = ii   '第组的尾
                        ir = ir + 1
                    End If
                Next

                kk = 0
                For ii = 0 To UBound(vTemp)
                    constr = ""     '先复位经纬度字符串
                    ' Each row adds its trimmed longitude, latitude and elevation plus a space,
                    ' and the final Trim removes the trailing space. Two rows give text such as
                    ' "116.1,39.9,0 116.2,39.8,0".
                    For ir = vTemp(ii, 0) To vTemp(ii, 1)
                        mytCollection = clt2.Item(ir)    '将头至尾赋予
                        constr = constr & Trim(mytCollection.longitude) & "," & Trim(mytCollection.latitude) & "," & Trim(mytCollection.elevation) & " "
                    Next
                    ' The group's description is taken from its head row only; descriptions on
                    ' later rows of the group are not used.
                    mytCollection = clt2.Item(vTemp(ii, 0))
                    vTemp(kk, 2) = Trim(constr)  '记录经纬度组合
                    vTemp(kk, 3) = mytCollection.description  '记录节点描述值
                    kk = kk + 1
                Next

                ' Groups are added in input order. htAddress is a Structure, so each Add stores a
                ' boxed copy, and reusing ht0 does not change entries already added.
                For ii = 0 To UBound(vTemp)
                    ht0.Head = vTemp(ii, 0)
                    ht0.Tail = vTemp(ii, 1)
                    ht0.Constr = vTemp(ii, 2)
                    ht0.desc = vTemp(ii, 3)
                    clt3.Add(ht0)
                Next
            End If

            FromHeadToTail = clt3

        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
            FromHeadToTail = Nothing
        End Try
    End Function


    '***************************************************************************************************
    '*
    '* 函数3: 将Collection的数据写入文件  WriteUTF8FileClt()
    '* 输入参数:
    '*  传入变量: clt1, sRoot,bBOM
    '*      clt1：存放经纬度、节点值的数据集合
    '*      strFile:输出的kml文件的全路径及名字
    '*      bBOM:文件的编码标志，默认是true
    '*  
    '***************************************************************************************************
    Public Function WriteUTF8FileClt(ByVal clt1 As Collection, ByVal strFile As String, Optional ByVal bBOM As Boolean = True) As Boolean
        '写UTF-8编码文件
        Dim fs As FileStream = New FileStream(strFile, FileMode.Create, FileAccess.Write)
        Dim leng As Long = 0
        ' FileMode.Create makes a new file or truncates an existing one. The stream is opened
        ' before the Try, so a bad path or a locked file throws to the caller rather than
        ' returning False. The StreamWriter uses its default UTF-8 encoding, which matches the
        ' encoding named in the XML declaration the callers write first.
        Dim file As StreamWriter = New StreamWriter(fs)
        Dim strTemp As String = Nothing

        Try
            ' Each item must be a String for the For Each conversion to succeed. Items are written
            ' in collection order, one output line each.
            For Each strTemp In clt1
                '使用WriteLine只能写入string
                file.Write(strTemp & vbCrLf)  '\r\n表示换行，一定要把两个都加上。
            Next
            ' Closing the writer flushes its buffered text to the stream. True is set only after
            ' both closes have succeeded.
            file.Close()
            fs.Close()
            WriteUTF8FileClt = True
        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "错误")
            ' False tells the caller to show its own failure message after this one.
            WriteUTF8FileClt = False
        End Try

    End Function

    '***************************************************************************************************
    '*
    '* 邻点文件格式定义 htAddress
    '* 输入参数:
    '*  Head:对应节点值的第一个点
    '*  Tail:对应节点中的尾点
    '*  Constr:对应节点的组合经纬度
    '*  desc:附带的属性
    '***************************************************************************************************
    Structure htAddress
        ''' <summary>
        ''' Head and Tail are inclusive, 1-based row positions in the collection given to
        ''' FromHeadToTail. Constr holds that span as space-separated longitude,latitude,altitude
        ''' text, and desc holds the description of the Head row.
        ''' </summary>
        Dim Head As Integer         '头
        Dim Tail As Integer         '尾
        Dim Constr As String        '存放编码的经纬度
        Dim desc As String          '新增属性 kml文件description编码
    End Structure

    '***************************************************************************************************
    '*
    '* 用户自定义文件格式定义 UserSetting
    '* 输入参数:其中设置的值包括字体颜色值、宽度等
    '*  
    '***************************************************************************************************
    Structure UserSetting
        ''' <summary>
        ''' Every setting is held as text exactly as GetXML returns it. The colour fields are the
        ''' exception: callers prefix them with "FF" before storing them.
        ''' </summary>
        Dim PointNormalPic As String
        Dim PointActivePic As String
        Dim PointNormalRate As String
        Dim PointActiveRate As String

        Dim LabelNormalColor As String
        Dim LabelActiveColor As String
        Dim LabelNormalRate As String
        Dim LabelAvtiveRate As String

        Dim LineNormalColor As String
        Dim LineActiveColor As String
        Dim LineNormalWidth As String
        Dim LineActiveWidth As String

        Dim AreaNormalColor As String
        Dim AreaActiveColor As String
        Dim OutlineColor As String
        Dim OutlineWidth As String

        Dim GpxText As String
        ''' <summary>
        ''' SeaHeightText is the altitude given to every coordinate, except when SeaHeightComboEng
        ''' is clampToGround or clampToSeaFloor; in that case 0 is written instead.
        ''' </summary>
        Dim SeaHeightText As String
        Dim SeaHeightComboNum As String
        Dim SeaHeightComboEng As String
        Dim SeaHeightComboChs As String

    End Structure


End Module
