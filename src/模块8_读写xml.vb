' Reads and writes small XML settings files that hold one element per setting under the root, and
' keeps the user icon list in User.xml beside the executable. SetXML updates or appends a named
' child of the root and saves. GetXML streams the file and returns the text of the first node with
' that name. BuildNewXmlFile and BuildNewConfigXmlFile overwrite a path with an empty or
' default-filled config document. AddIcoAddressToXml appends a url element to User.xml, and
' ReadIcoAddressFromXml reads all url entries, creating the file when missing and rewriting it to
' drop entries whose files are gone.
Imports System.Xml
Imports System.Text
Module 模块8_读写xml
    Function SetXML(ByVal nameStr As String, ByVal valueStr As String, ByVal path As String) As Boolean   '写入xml文件
        Try
            Dim dom As XmlDocument = New XmlDocument
            ' With no resolver, loading does not fetch external DTDs or entities referenced by the
            ' file.
            dom.XmlResolver = Nothing
            Dim IsExist As Boolean = False
            dom.Load(path)
            Dim elem As XmlElement = dom.DocumentElement
            Dim nodes As XmlNodeList = elem.ChildNodes
            ' Only direct children of the root are searched, and only the first match is changed;
            ' later duplicates keep their old text.
            For i As Integer = 0 To nodes.Count - 1
                If (elem.ChildNodes(i).Name = nameStr) Then
                    elem.ChildNodes(i).InnerText = valueStr
                    IsExist = True
                    Exit For
                End If
            Next
            If (IsExist = False) Then
                ' An absent setting is appended as a new last child with no namespace.
                Dim nodeNew As XmlNode = dom.CreateNode(XmlNodeType.Element, nameStr, "")
                elem.AppendChild(nodeNew)
                nodeNew.InnerText = valueStr
            End If
            ' The whole document is rewritten; a missing or malformed file, or a failed save,
            ' yields False without any message.
            dom.Save(path)
            SetXML = True
        Catch e As Exception
            SetXML = False
        End Try

    End Function
    Function GetXML(ByVal nameStr As String, ByVal path As String) As String  '获取xml文件节点的内容为目标文件夹地址
        Dim strGoal As String = Nothing
        Dim tr As XmlTextReader = Nothing
        Try
            ' strValue starts as Nothing, so a file with no matching node returns Nothing.
            Dim strValue As String = strGoal
            tr = New XmlTextReader(path)
            tr.XmlResolver = Nothing
            While (tr.Read)

                ' The start tag is met before its end tag, so ReadString returns the element's
                ' text content up to the first child markup.
                If (tr.Name = nameStr) Then

                    strValue = tr.ReadString()

                    Exit While

                End If

            End While

            tr.Close()
            GetXML = strValue
        Catch e As Exception
            If tr IsNot Nothing Then tr.Close()  '读取出错时也关闭文件
            GetXML = strGoal
        End Try
    End Function
    Function BuildNewXmlFile(ByVal path As String) As Boolean  '新建配置文件
        Try
            ' WriteAllText with append False replaces any existing file; the text is encoded with
            ' Encoding.Default, the system ANSI code page, while the declaration names gb2312.
            Dim message As String = "<?xml version=""1.0"" encoding=""gb2312""?>" & vbCrLf & "<config>" & vbCrLf & "</config>"
            My.Computer.FileSystem.WriteAllText(path, message, False, Encoding.Default)
            BuildNewXmlFile = True
        Catch e As Exception
            BuildNewXmlFile = False
        End Try

    End Function
    Function BuildNewConfigXmlFile(ByVal path As String) As Boolean  '新建配置文件
        Try
            ' Element names are the keys SetXML and GetXML match, so callers must use them exactly
            ' as spelled, LabelAvtiveRate included; icon values use the "sys,number" form
            ' PointWebStr reads, and colours are RRGGBB strings for TranRGB.
            Dim message As String = "<?xml version=""1.0"" encoding=""gb2312""?>" & vbCrLf & "<config>" & vbCrLf & "  <PointNormalPic>sys,101</PointNormalPic>" & vbCrLf & "  <PointActivePic>sys,101</PointActivePic>" & vbCrLf & "  <PointNormalRate>1.0</PointNormalRate>" & vbCrLf & "  <PointActiveRate>1.2</PointActiveRate>" & vbCrLf & "  <LabelNormalColor>80FF00</LabelNormalColor>" & vbCrLf & "  <LabelActiveColor>80FF00</LabelActiveColor>" & vbCrLf & "  <LabelNormalRate>1.0</LabelNormalRate>" & vbCrLf & "  <LabelAvtiveRate>1.2</LabelAvtiveRate>" & vbCrLf & "  <LineNormalColor>00FFFF</LineNormalColor>" & vbCrLf & "  <LineActiveColor>00FFFF</LineActiveColor>" & vbCrLf & "  <LineNormalWidth>1.0</LineNormalWidth>" & vbCrLf & "  <LineActiveWidth>3.0</LineActiveWidth>" & vbCrLf & "  <AreaNormalColor>FF8040</AreaNormalColor>" & vbCrLf & "  <AreaActiveColor>FF8040</AreaActiveColor>" & vbCrLf & "  <OutlineColor>FF8040</OutlineColor>" & vbCrLf & "  <OutlineWidth>1.2</OutlineWidth>" & vbCrLf & "  <GpxText>unistrong:104</GpxText>" & vbCrLf & "  <SeaHeightText>0</SeaHeightText>" & vbCrLf & "  <SeaHeightCombo>clampToGround</SeaHeightCombo>" & vbCrLf & "</config>"
            My.Computer.FileSystem.WriteAllText(path, message, False, Encoding.Default)
            BuildNewConfigXmlFile = True
        Catch e As Exception
            BuildNewConfigXmlFile = False
        End Try

    End Function

    Function AddIcoAddressToXml(ByVal icoPath As String) As Boolean  '添加用户图标地址，ReadIcoAddressFromXml按<url>读取
        Try
            Dim XmlAddress As String = System.Windows.Forms.Application.StartupPath & "\User.xml"
            Dim domDoc As New XmlDocument()
            domDoc.XmlResolver = Nothing
            ' Load throws if User.xml does not exist yet; the error is shown and False returned.
            domDoc.Load(XmlAddress)
            ' No check is made for an existing equal entry, so repeated calls add duplicate url
            ' elements.
            Dim xe As XmlElement = domDoc.CreateElement("url")
            xe.InnerText = icoPath
            domDoc.DocumentElement.AppendChild(xe)
            domDoc.Save(XmlAddress)
            AddIcoAddressToXml = True
        Catch ex As Exception
            MsgBox("系统在执行AddIcoAddressToXml()函数时出现错误，原因如下：" & vbCrLf & ex.Message, vbExclamation + vbOKOnly, "错误")
            AddIcoAddressToXml = False
        End Try
    End Function

    Function ReadIcoAddressFromXml() As Microsoft.VisualBasic.Collection
        Dim ico_All, ico_New As New Collection
        Try
            Dim XmlAddress As String = System.Windows.Forms.Application.StartupPath & "\User.xml"
            Dim exist As Boolean = System.IO.File.Exists(XmlAddress)
            If exist = False Then
                ' On first use an empty config file is created and an empty Collection returned.
                BuildNewXmlFile(XmlAddress)
                Return ico_All
            End If
            Dim domDoc As New XmlDocument() '建立XML文件解析对象
            domDoc.XmlResolver = Nothing
            domDoc.Load(XmlAddress)
            Dim root As XmlElement = domDoc.DocumentElement
            Dim xnl As XmlNode
            Dim xnodelist As XmlNodeList = domDoc.DocumentElement.SelectNodes(".//url")
            For Each xnl In xnodelist
                ico_All.Add(xnl.InnerText)
            Next
            Dim IsExist As Boolean = True

            ' Each listed path is checked on disk; if all exist, the list is returned as read and
            ' the file is left untouched.
            For Each str_old In ico_All
                If System.IO.File.Exists(str_old) = False Then
                    IsExist = False
                End If
            Next
            If IsExist = True Then
                ico_New = ico_All
                GoTo finish
            End If
            ' Every child of the root is removed, not only url elements, and then only url entries
            ' whose files exist are re-added; e.g. a.png (present) and b.png (missing) leave a
            ' one-entry file and list, so later positions shift down.
            While root.HasChildNodes
                Dim xnlr1 As XmlNode = root.LastChild
                root.RemoveChild(xnlr1)
            End While

            For Each str_new In ico_All
                If System.IO.File.Exists(str_new) = True Then
                    Dim xe As XmlElement = domDoc.CreateElement("url")
                    xe.InnerText = str_new
                    root.AppendChild(xe)
                End If
            Next
            xnodelist = domDoc.DocumentElement.SelectNodes(".//url")
            For Each xnl In xnodelist
                ico_New.Add(xnl.InnerText)
            Next
            domDoc.Save(XmlAddress)

finish:

            Return ico_New

        Catch ex As Exception
            MsgBox("系统在执行ReadIcoAddressFromXml()函数时出现错误，原因如下：" & vbCrLf & ex.Message, vbExclamation + vbOKOnly, "错误")
            ' Failures are reported in a message box and Nothing is returned rather than an empty
            ' Collection.
            Return Nothing
        End Try
    End Function


End Module
