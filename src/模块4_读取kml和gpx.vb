''' <summary>
''' Reads KML placemarks and GPX waypoints and route points into Collections of zb_old records, and
''' writes the main form's grid rows to a UTF-8 CSV file. GetKmlCollection keeps each placemark's
''' coordinates as one space-separated string in the annotation field. CutKmlCoordCollection then
''' turns that string into one record per point with longitude, latitude and optional elevation.
''' Both readers and CutKmlCoordCollection show a message box and return Nothing on any exception,
''' so a caller has to test the result for Nothing before using it. Records with no values mark
''' group boundaries: one after each multi-point placemark and one after each GPX route.
''' </summary>
Module 模块4_读取kml和gpx

    '获取kml数据集合,只提取name、description、coord本文格式
    Public Function GetKmlCollection(ByVal path As String) As Collection

        Dim cltKml As New Collection
        Dim xmlDocument As New Xml.XmlDocument
        Dim xmlReaderSettings As New Xml.XmlReaderSettings
        Dim r As zb_old = Nothing
        Dim xmlReader As Xml.XmlReader = Nothing

        Try

            xmlReaderSettings.IgnoreWhitespace = False
            xmlReaderSettings.IgnoreComments = True
            xmlReader = Xml.XmlReader.Create(path, xmlReaderSettings)
            xmlDocument.Load(xmlReader)
            Dim xmlRoot As Xml.XmlElement  '父节点
            Dim xmlNode As Xml.XmlNode  ' 获得第一个子节点

            xmlRoot = xmlDocument.DocumentElement
            xmlNode = xmlRoot.FirstChild
            Dim kml, gx, atom, name As String
            ' Prefixes are looked up on the root's first child. GetNamespaceOfPrefix returns an
            ' empty string when a prefix is not declared there, so each one falls back to the
            ' standard KML namespace below.
            kml = xmlNode.GetNamespaceOfPrefix("kml")
            gx = xmlNode.GetNamespaceOfPrefix("gx")
            atom = xmlNode.GetNamespaceOfPrefix("atom")
            name = xmlNode.GetNamespaceOfPrefix("")

            If kml = "" Then
                kml = "http://www.opengis.net/kml/2.2"
            End If
            If gx = "" Then
                gx = "http://www.google.com/kml/ext/2.2"
            End If
            If atom = "" Then
                atom = "http://www.w3.org/2005/Atom"
            End If
            If name = "" Then
                name = "http://www.opengis.net/kml/2.2"
            End If
            ' XPath has no default namespace, so the document's default namespace is bound to "m"
            ' to select unprefixed elements.
            Dim ns As Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlDocument.NameTable)
            ns.AddNamespace("k", kml)
            ns.AddNamespace("g", gx)
            ns.AddNamespace("a", atom)
            ns.AddNamespace("m", name)
            ' The descendant axis finds placemarks at any depth, for example inside Document or
            ' Folder elements, and returns them in document order.
            Dim nodes As Xml.XmlNodeList = xmlDocument.DocumentElement.SelectNodes(".//m:Placemark", ns)
            For Each selectedNode As Xml.XmlNode In nodes
                r = Nothing  '每个地标重新取值，缺少的name、description留空
                Dim coordNode As Xml.XmlNode
                Dim item As Xml.XmlNode
                Dim children As Xml.XmlNodeList = selectedNode.ChildNodes
                ' Children are visited in order, so if a placemark has several matching geometry
                ' children, the last one's coordinates overwrite annotation. Geometry wrapped in a
                ' MultiGeometry element matches no case and leaves annotation unset.
                For Each item In children
                    ' This matches the qualified name, so only unprefixed child elements are
                    ' recognised.
                    Select Case item.Name
                        Case "name"
                            r.number = item.InnerText
                        Case "description"
                            r.description = item.InnerText
                        Case "Point"
                            ' SelectSingleNode gives Nothing when the geometry has no coordinates
                            ' element. Reading InnerText then raises an exception, the catch shows
                            ' the message, and the whole read returns Nothing.
                            coordNode = item.SelectSingleNode(".//m:coordinates", ns)
                            ' Each run of whitespace (line feeds, indentation) becomes one space and
                            ' outer whitespace is trimmed. CutKmlCoordCollection later splits this
                            ' text on spaces.
                            r.annotation = Text.RegularExpressions.Regex.Replace(coordNode.InnerText, "\s+", " ").Trim
                        Case "LineString"
                            coordNode = item.SelectSingleNode(".//m:coordinates", ns)
                            r.annotation = Text.RegularExpressions.Regex.Replace(coordNode.InnerText, "\s+", " ").Trim
                        Case "Polygon"
                            ' Only the outer ring is read, so inner boundaries are ignored.
                            coordNode = item.SelectSingleNode(".//m:outerBoundaryIs/m:LinearRing/m:coordinates", ns)
                            r.annotation = Text.RegularExpressions.Regex.Replace(coordNode.InnerText, "\s+", " ").Trim
                    End Select
                Next
                ' The record is added even when no name, description or geometry was found.
                cltKml.Add(r)
            Next
            ' The document is already fully loaded into memory, so the reader can be closed before
            ' returning.
            xmlReader.Close()
            Return cltKml

        Catch ex As Exception
            If xmlReader IsNot Nothing Then xmlReader.Close()  '出错时也关闭文件
            MsgBox("系统在执行GetKmlCollection()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return Nothing
        End Try

    End Function

    '获取Gpx数据集合，只提取name、description、坐标、高度项目
    Public Function GetGpxCollection(ByVal path As String) As Collection
        Dim cltGpx As New Collection
        Dim xmlDocument As New Xml.XmlDocument
        Dim xmlReaderSettings As New Xml.XmlReaderSettings
        Dim r As zb_old = Nothing
        Dim r2 As zb_old = Nothing
        Dim xmlReader As Xml.XmlReader = Nothing
        Try

            xmlReaderSettings.IgnoreWhitespace = False
            xmlReaderSettings.IgnoreComments = True
            xmlReader = Xml.XmlReader.Create(path, xmlReaderSettings)
            xmlDocument.Load(xmlReader)
            Dim xmlRoot As Xml.XmlElement  '父节点
            Dim xmlNode As Xml.XmlNode  ' 获得第一个子节点

            xmlRoot = xmlDocument.DocumentElement
            xmlNode = xmlRoot.FirstChild
            Dim xsi, schemaLocation, name As String
            ' The prefix lookup and fallbacks work as in GetKmlCollection. Only the "m" binding is
            ' used by the queries below.
            xsi = xmlNode.GetNamespaceOfPrefix("xsi")
            schemaLocation = xmlNode.GetNamespaceOfPrefix("schemaLocation")
            name = xmlNode.GetNamespaceOfPrefix("")
            If xsi = "" Then
                xsi = "http://www.w3.org/2001/XMLSchema-instance"
            End If
            If schemaLocation = "" Then
                schemaLocation = "http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd"
            End If
            If name = "" Then
                name = "http://www.topografix.com/GPX/1/1"
            End If
            Dim ns As Xml.XmlNamespaceManager = New Xml.XmlNamespaceManager(xmlDocument.NameTable)

            ns.AddNamespace("x", xsi)
            ns.AddNamespace("s", schemaLocation)
            ns.AddNamespace("m", name)
            ' The lat and lon attributes are required. If one is missing, GetNamedItem gives
            ' Nothing and reading stops with the error message.
            Dim nodes As Xml.XmlNodeList = xmlDocument.DocumentElement.SelectNodes(".//m:wpt", ns)
            ' Waypoints are added in document order with no separator records between them.
            For Each selectedNode As Xml.XmlNode In nodes
                r = Nothing  '每个点重新取值，缺少的ele、name、desc留空
                '获得坐标
                r.latitude = selectedNode.Attributes.GetNamedItem("lat").InnerText
                r.longitude = selectedNode.Attributes.GetNamedItem("lon").InnerText
                Dim children As Xml.XmlNodeList = selectedNode.ChildNodes
                For Each item As Xml.XmlNode In children
                    ' Only unprefixed ele, name and desc children are read, and any other child
                    ' element is skipped.
                    Select Case item.Name
                        Case "ele"
                            r.elevation = item.InnerText
                        Case "name"
                            r.number = item.InnerText
                        Case "desc"
                            r.description = item.InnerText
                    End Select
                Next
                cltGpx.Add(r)
            Next

            '获取航线里边的坐标
            nodes = xmlDocument.DocumentElement.SelectNodes(".//m:rte", ns)
            For Each selectedNode As Xml.XmlNode In nodes
                Dim children As Xml.XmlNodeList = selectedNode.ChildNodes
                For Each item As Xml.XmlNode In children
                    ' rtept is matched by qualified name, as the KML children are, so a prefixed
                    ' rtept is skipped.
                    If item.Name = "rtept" Then
                        r = Nothing  '每个点重新取值，缺少的ele、name、desc留空
                        '获得坐标
                        r.latitude = item.Attributes.GetNamedItem("lat").InnerText
                        r.longitude = item.Attributes.GetNamedItem("lon").InnerText
                        Dim children2 As Xml.XmlNodeList = item.ChildNodes
                        For Each item2 As Xml.XmlNode In children2
                            Select Case item2.Name
                                Case "ele"
                                    r.elevation = item2.InnerText
                                Case "name"
                                    r.number = item2.InnerText
                                Case "desc"
                                    r.description = item2.InnerText
                            End Select
                        Next
                        cltGpx.Add(r)
                    End If
                Next
                '为不同航线添加分隔
                cltGpx.Add(r2)
            Next
            xmlReader.Close()
            Return cltGpx


        Catch ex As Exception
            If xmlReader IsNot Nothing Then xmlReader.Close()  '出错时也关闭文件
            MsgBox("系统在执行GetGpxCollection()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return Nothing
        End Try

    End Function

    '检验kml和gpx接口
    Public Function CheckCoord(ByVal path As String)
        Return True
    End Function

    '将空格分隔的一行坐标字符串切割成坐标对象数组
    Public Function CutKmlCoordCollection(ByVal clt1 As Collection) As Collection
        Dim clt As New Collection
        Dim objArray
        Dim r As zb_old
        Dim r1 As zb_old = Nothing

        Try
            ' Each item must be a zb_old, and each output record copies number and description
            ' from the record it came from.
            For Each r In clt1
                ' Text with no space is a single point and gets no separator record.
                If r.annotation.Contains(" ") Then

                    ' Text normalised as GetKmlCollection does has single spaces and none at
                    ' either end, so this split yields no empty tuples.
                    objArray = Split(r.annotation, " ")
                    Dim i As Integer
                    For i = 0 To UBound(objArray)

                        ' All five fields of r1 are set before every Add, so no value carries over
                        ' from the previous point.
                        r1.number = r.number
                        ' KML tuples are ordered longitude,latitude[,altitude], so index 1 is
                        ' latitude and index 0 is longitude.
                        r1.latitude = Split(objArray(i), ",")(1)
                        r1.longitude = Split(objArray(i), ",")(0)
                        ' The appended comma guarantees an index 2. For example, "114.3,30.5"
                        ' becomes "114.3,30.5," and yields elevation "", while "114.3,30.5,12"
                        ' becomes "114.3,30.5,12," and yields "12".
                        r1.elevation = Split(objArray(i) & ",", ",")(2)  '没有高度时为空
                        r1.description = r.description
                        clt.Add(r1)
                    Next
                    ' This empty record ends one multi-point placemark, the same grouping that
                    ' all-empty grid rows express.
                    r1.number = ""
                    r1.latitude = ""
                    r1.longitude = ""
                    r1.elevation = ""
                    r1.description = ""
                    clt.Add(r1)

                Else

                    ' objArray holds the whole single tuple here, and it is parsed the same way as
                    ' each tuple in the loop above.
                    objArray = r.annotation
                    r1.number = r.number
                    r1.latitude = Split(objArray, ",")(1)
                    r1.longitude = Split(objArray, ",")(0)
                    r1.elevation = Split(objArray & ",", ",")(2)
                    r1.description = r.description
                    clt.Add(r1)

                End If
            Next
            Return clt

        Catch ex As Exception
            MsgBox("系统在执行CutKmlCoordCollection()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return Nothing
        End Try


    End Function

    'Excel转Csv的数据存储与读取
    Public Sub DataGridDataSaveAs()
        Dim cltGrid As New Collection
        Dim clt As New Collection
        Dim i As Integer         'DataGrid的行
        Dim path As String       '保存目录
        Dim zb As zb_old = Nothing
        Dim checkSuccess As Boolean
        Dim NotNullFirst As Boolean
        Try
            '打开文件保存成已弹窗口
            FormMain.SaveFileDialog1.Filter = "CSV文件(*.csv)|*.csv"
            FormMain.SaveFileDialog1.FileName = "坐标"
            ' Cancelling the dialog returns before any checking or writing takes place.
            If FormMain.SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            path = FormMain.SaveFileDialog1.FileName

            If FormMain.SaveFileDialog1.FileName = "" Then
                Exit Sub
            End If

            '在点击“开始转换”按钮之后首先检验所填数据的正确性
            With FormMain.DataGridView1
                '检验
                If ((.RowCount = 1 Or .RowCount = 2) AndAlso (.Rows(0).Cells(0).FormattedValue = "" Or .Rows(0).Cells(1).FormattedValue = "" Or .Rows(0).Cells(2).FormattedValue = "")) Then
                    MsgBox("您尚未导入任何Excel文件！")
                    Exit Sub
                End If
                checkSuccess = True
                NotNullFirst = True
                ' The loop does not stop at the first bad row, so every row is checked before the
                ' single message is shown.
                For i = 0 To .RowCount - 1
                    ' Only the number, latitude and longitude texts are passed to CheckData.
                    ' Elevation and description are not checked here.
                    If CheckData(.Rows(i).Cells(0).FormattedValue, .Rows(i).Cells(1).FormattedValue, .Rows(i).Cells(2).FormattedValue) = False Then
                        checkSuccess = False
                    End If
                Next
            End With
            '数据检验失败则给出提示框
            If checkSuccess = False Then
                MsgBox("发现错误" & vbLf & "1、点号、纬度和经度这三个数据缺一不可，高度及描述可以随意留空;" & vbLf & "2、点号、纬度、经度、高度和描述这五个数据可以同时留空，如果同时留空则系统会按照空行对坐标进行分组;" & vbLf & "注：详细信息请参阅说明文档。", MsgBoxStyle.Information, "错误")
                Exit Sub
            End If
            '数据检验成功后方可进行下面的数据提取操作
            '从DataGridView1中提取数据放入Collection中
            With FormMain.DataGridView1
                For i = 0 To .RowCount - 1
                    ' An empty cell is stored as "" and is never read through Value.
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
                    ' The row index is the key, so each key is unique within the collection.
                    cltGrid.Add(zb, i)
                    zb = Nothing
                Next
            End With
            '保存文件为utf-8编码
            For Each zbRow As zb_old In cltGrid
                ' Fields follow the grid columns; CsvString quotes a field holding a comma, quote or
                ' line break. Example: P1, 30.5, 114.3 with empty elevation and description gives
                ' "P1,30.5,114.3,,". An all-empty row gives ",,,," and keeps the grouping.
                clt.Add(String.Concat(CsvString(zbRow.number), ",", CsvString(zbRow.latitude), ",", CsvString(zbRow.longitude), ",", CsvString(zbRow.elevation), ",", CsvString(zbRow.description)))
            Next
            ' The lines and the chosen path go to WriteUTF8FileClt, and its Boolean result picks
            ' the success or failure message.
            If WriteUTF8FileClt(clt, path, True) Then
                MsgBox("恭喜，文件保存完毕！" & vbLf & "保存目录为：" & path, MsgBoxStyle.Information, "成功")
            Else

                MsgBox("糟糕，文件保存失败，请仔细检查原始数据是否符合要求！", MsgBoxStyle.Information, "失败")
            End If
        Catch ex As Exception
            ' Any exception, including one raised while showing the dialog or reading cell values,
            ' ends the sub after this message without writing the file.
            MsgBox("系统在执行DataGridDataSaveAs()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try

    End Sub

    'CSV字段：含逗号、引号或换行时两边加引号，其中的引号写两遍
    Public Function CsvString(ByVal str1 As String) As String
        ' For example, A,B becomes "A,B", and say "hi" becomes "say ""hi""". Both are wrapped in
        ' quotes, and the inner quotes are doubled in the second case.
        If str1.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & Replace(str1, """", """""") & """"
        End If
        ' Any other text, including "", is returned unchanged, so an empty field adds nothing
        ' between its commas.
        Return str1
    End Function

End Module
