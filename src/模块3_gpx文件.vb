''' <summary>
''' Builds GPX 1.1 XML from collections of zb_old records read from Excel, with one sub writing
''' standalone waypoints and the other writing routes. Both subs read the symbol text, height offset
''' and height mode from Setting.xml next to the executable. Each then assembles the document line
''' by line in a Collection and hands it to WriteUTF8FileClt, reporting success, failure or any
''' exception in a message box. The route sub can first reshape the points with CutLine or
''' HeadConTail, then asks FromHeadToTail for index ranges, each of which becomes one rte element.
''' </summary>
Module 模块3_gpx文件
    '转为gpx文件－Point
    ''' <summary>
    ''' Point写入GPX文件
    ''' </summary>
    ''' <param name="clt1">来自于Excel的集合</param>
    ''' <param name="sRouteName">GPX文件绝对路径
    ''' <para>包含文件名的GPX文件完整路径</para></param>
    ''' <param name="sFileName">GPX文件名</param>
    Public Sub POINT_GPX(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String)
        ' clt holds the points that pass the filter below, and clt2 holds the output lines in file
        ' order.
        Dim clt As New Collection, clt2 As New Collection
        Dim i As Integer
        Dim HaveSeaHeight As Boolean
        Dim head As String, foot As String
        'head为gpx文件第一句话最后一个大括号前面的内容,foot为第一句话最后一个大括号
        Dim UserSetting As UserSetting
        Dim XmlAddress As String
        Dim pData As 模块1_数据处理.zb_old
        Try
            XmlAddress = Application.StartupPath & "\Setting.xml"

            UserSetting.GpxText = GetXML("GpxText", XmlAddress)
            UserSetting.SeaHeightText = GetXML("SeaHeightText", XmlAddress)
            UserSetting.SeaHeightComboEng = GetXML("SeaHeightCombo", XmlAddress)

            ' Records missing a number, latitude or longitude are dropped, and the rest keep their
            ' input order.
            For Each pData In clt1
                If pData.number <> "" And pData.latitude <> "" And pData.longitude <> "" Then
                    clt.Add(pData)
                End If
            Next

            ' With either clamp mode no ele element is written, while any other mode value writes
            ' an ele for every point.
            HaveSeaHeight = (UserSetting.SeaHeightComboEng = "clampToGround" Or UserSetting.SeaHeightComboEng = "clampToSeaFloor")

            head = "<gpx xmlns=""http://www.topografix.com/GPX/1/1"" creator=""MapSource 6.5"" version=""1.1"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"""
            foot = " xsi:schemaLocation=""http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd"">"

            clt2.Add("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no"" ?>")
            clt2.Add(head & foot)

            For i = 1 To clt.Count
                pData = clt(i)
                clt2.Add("    <wpt lat=""" & pData.latitude & """ lon=""" & pData.longitude & """>")

                If Not HaveSeaHeight = True Then
                    ' Elevation and offset are added as numbers, so elevation "12.5" with
                    ' SeaHeightText "3" gives <ele>15.5</ele>. A non-numeric value makes CDbl
                    ' throw, and the Catch reports it with no file written.
                    If Not pData.elevation = "" Then
                        clt2.Add("        <ele>" & (CDbl(pData.elevation) + CDbl(UserSetting.SeaHeightText)).ToString & "</ele>")
                    Else
                        ' A point without an elevation gets the offset text alone, written
                        ' unconverted.
                        clt2.Add("        <ele>" & UserSetting.SeaHeightText & "</ele>")
                    End If
                End If

                ' Name and description are XML-escaped, but coordinates and the sym text are
                ' inserted as they are.
                clt2.Add("        <name>" & SecurityElement.Escape(pData.number) & "</name>")
                clt2.Add("        <desc>" & SecurityElement.Escape(pData.description) & "</desc>")
                clt2.Add("        <sym>" & UserSetting.GpxText & "</sym>")

                clt2.Add("    </wpt>")

            Next
            clt2.Add("</gpx>")

            If WriteUTF8FileClt(clt2, sRouteName, True) = True Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            MsgBox("系统在执行POINT_GPX()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    '转为gpx文件－Line

    ''' <summary>
    ''' Line写入GPX文件
    ''' </summary>
    ''' <param name="clt1">来自于Excel的集合</param>
    ''' <param name="sRouteName">GPX文件绝对路径
    ''' <para>包含文件名的GPX文件完整路径</para></param>
    ''' <param name="sFileName">GPX文件名</param>
    ''' <param name="pBH">决定是否执行'剔除起始点'或'首尾相连'函数</param>
    Public Sub ROUTE_GPX(ByVal clt1 As Collection, ByVal sRouteName As String, ByVal sFileName As String, ByVal pBH As Long)
        Dim clt As New Collection, clt_hdt As New Collection, clt3 As New Collection
        Dim ht As htAddress
        Dim i As Integer, c As Integer
        Dim iBZ As Long
        Dim HaveSeaHeight As Boolean
        Dim head As String, foot As String
        'head为gpx文件第一句话最后一个大括号前面的内容,foot为第一句话最后一个大括号
        Dim UserSetting As UserSetting
        Dim XmlAddress As String
        Dim pData As 模块1_数据处理.zb_old
        Try
            XmlAddress = Application.StartupPath & "\Setting.xml"

            UserSetting.GpxText = GetXML("GpxText", XmlAddress)
            UserSetting.SeaHeightText = GetXML("SeaHeightText", XmlAddress)
            UserSetting.SeaHeightComboEng = GetXML("SeaHeightCombo", XmlAddress)

            ' The count is checked on the raw input before any reshaping or filtering.
            If clt1.Count = 1 Then
                MsgBox("单点无法连接成线！", MsgBoxStyle.Information, "错误")
                Exit Sub
            ElseIf clt1.Count = 0 Then
                MsgBox("无数据！", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If

            ' When pBH is 1 the records go through CutLine, when it is 2 they go through
            ' HeadConTail with the height settings, and any other value leaves them unchanged.
            Select Case pBH
                Case 1
                    clt = CutLine(clt1)
                Case 2
                    clt = HeadConTail(clt1, UserSetting.SeaHeightText, UserSetting.SeaHeightComboEng)
                Case Else
                    clt = clt1
            End Select

            ' Each htAddress gives inclusive 1-based Head and Tail positions into clt, so both
            ' must lie within clt.Count. For example, Head 1 and Tail 4 emit four rtept elements
            ' in that route.
            clt_hdt = FromHeadToTail(clt, UserSetting.SeaHeightText, UserSetting.SeaHeightComboEng)

            iBZ = 0
            For Each pData In clt
                If pData.number <> "" And pData.latitude <> "" And pData.longitude <> "" Then
                    iBZ = iBZ + 1
                End If
            Next

            HaveSeaHeight = (UserSetting.SeaHeightComboEng = "clampToGround" Or UserSetting.SeaHeightComboEng = "clampToSeaFloor")

            head = "<gpx xmlns=""http://www.topografix.com/GPX/1/1"" creator=""MapSource 6.5"" version=""1.1"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"""
            foot = " xsi:schemaLocation=""http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd"">"

            clt3.Add("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no"" ?>")
            clt3.Add(head & foot)

            ' Routes are named Line1, Line2 and so on, in the order of the ranges.
            For c = 1 To clt_hdt.Count
                clt3.Add("    <rte>")
                clt3.Add("        <name>Line" & c & "</name>")

                ht = clt_hdt.Item(c)
                For i = ht.Head To ht.Tail
                    ' Records are taken by position without the completeness filter used for
                    ' waypoints, so every record in a range yields an rtept.
                    pData = clt(i)
                    clt3.Add("        <rtept lat=""" & pData.latitude & """ lon=""" & pData.longitude & """>")

                    ' The same height rule as for waypoints applies, including the CDbl conversion
                    ' of both values.
                    If Not HaveSeaHeight = True Then
                        If Not pData.elevation = "" Then
                            clt3.Add("        <ele>" & (CDbl(pData.elevation) + CDbl(UserSetting.SeaHeightText)).ToString & "</ele>")
                        Else
                            clt3.Add("        <ele>" & UserSetting.SeaHeightText & "</ele>")
                        End If
                    End If

                    clt3.Add("            <name>" & SecurityElement.Escape(pData.number) & "</name>")
                    clt3.Add("            <desc>" & SecurityElement.Escape(pData.description) & "</desc>")
                    clt3.Add("            <sym>" & UserSetting.GpxText & "</sym>")

                    clt3.Add("        </rtept>")
                Next
                clt3.Add("    </rte>")
            Next
            clt3.Add("</gpx>")

            ' On success the message shows sRouteName, the full path the file was written to.
            If WriteUTF8FileClt(clt3, sRouteName, True) = True Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & sRouteName, MsgBoxStyle.Information, "成功")
            Else
                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            MsgBox("系统在执行ROUTE_GPX()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

End Module
