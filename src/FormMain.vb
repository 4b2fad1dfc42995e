' Main window of a coordinate tool that loads point data from an Excel sheet, a KML file or a GPX
' file into one five-column grid, then hands the grid contents to other routines by numeric code.
' The constructor ensures a settings file exists, shapes the grid and starts a background thread
' that downloads a logo. Every loader unbinds and clears the grid, then calls SetDataGridView to
' restore the five standard columns, so the grid always shows number, latitude, longitude,
' elevation and description first. Toolbar buttons open other forms, clear the grid or pass the
' grid on.
Imports System.IO
Imports System.Net
Imports System.Threading
Public Class FormMain
    '------------------------主窗口函数-------------------------
    ' 主窗体加载函数
    Public Sub New()
        ' 调用 InitializeComponent
        InitializeComponent()
        ' 启动目录中没有配置文件时，新建默认的Setting.xml
        If Not File.Exists(Application.StartupPath & "\Setting.xml") Then BuildNewConfigXmlFile(Application.StartupPath & "\Setting.xml")
        SetDataGridView(0)
        ' The logo is fetched off the UI thread so startup does not wait on the network. Any
        ' failure keeps the designer image.
        ' 先建立窗口句柄，下载线程才能经Invoke回到界面线程设置图片
        Dim hWnd As IntPtr = Me.Handle
        Dim objThread As New Thread(AddressOf Me.BackgroundProcess)
        objThread.Start()
    End Sub

    ' 设置主界面中DataGridView1的行列
    Public Sub SetDataGridView(ByVal colType As Byte)
        Try
            With Me.DataGridView1
                ' Pads the grid up to five columns, whatever is already there; for example, a
                ' sheet with three columns gets two added, named by their index.
                While .Columns.Count < 5
                    .Columns.Add(.Columns.Count, "")
                End While

                ' Code 0 renames the first five columns, and any extra columns from a bound sheet
                ' keep their own headers; code 1 appends five more columns after the existing
                ' ones.
                If colType = 0 Then
                    .Columns(0).HeaderText = "点号 Number"
                    .Columns(1).HeaderText = "纬度 Latitude"
                    .Columns(2).HeaderText = "经度 Longitude"
                    .Columns(3).HeaderText = "高度 Elevation"
                    .Columns(4).HeaderText = "描述 Description"
                ElseIf colType = 1 Then
                    .Columns.Add(1, "点号 Number")
                    .Columns.Add(2, "纬度 Latitude")
                    .Columns.Add(3, "经度 Longitude")
                    .Columns.Add(4, "高度 Elevation")
                    .Columns.Add(5, "描述 Description")
                End If

                ' Only the first five columns are styled; equal fill weights share the width
                ' evenly and sorting is disabled.
                For i As Integer = 0 To 4
                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    .Columns(i).FillWeight = 30
                Next
            End With
        Catch ex As Exception
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" + ControlChars.CrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    ' 打开文件的函数
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim openPath As String
            With Me.OpenFileDialog1
                .FileName = ""
                .FilterIndex = 1
                .Filter = "数据文件(*.xls;*.kml;*.gpx)|*.xls;*.kml;*.gpx|XLS电子表格文件(*.xls)|*.xls|KML地理信息文件(*.kml)|*.kml|GPX交换格式文件(*.gpx)|*.gpx"
                .Title = "打开文件"
                .ShowDialog()
            End With
            ' A cancelled dialog leaves FileName empty, so nothing is loaded.
            If Me.OpenFileDialog1.FileName = "" Then Exit Sub
            openPath = Me.OpenFileDialog1.FileName

            Dim openPathSplit
            Dim fileName, fileExtd As String
            ' Takes the last path segment, then splits it on dots: "C:\d\Site.A.KML" gives name
            ' "site" and extension "kml", so only the text before the first dot is kept as the
            ' name.
            openPathSplit = Split(openPath, "\")
            openPathSplit = Split(openPathSplit(UBound(openPathSplit)), ".")
            fileName = LCase(openPathSplit(0).ToString)
            fileExtd = LCase(openPathSplit(UBound(openPathSplit)).ToString)
            ' The lower-cased base name is kept in the grid's Tag.
            Me.DataGridView1.Tag = fileName

            If fileExtd = "xls" Then              '读取Excel文件数据
                '选择Sheet并加载到DataGridView控件
                Dim xlsTable As New DataTable
                Dim mydataTableRows, mydataTableColumns As Integer
                ' On failure this returns Nothing after showing its own message; the Rows access
                ' below then throws, and the outer handler reports a second error.
                xlsTable = GetExcelToDataTableBySheet(openPath)
                mydataTableRows = xlsTable.Rows.Count
                mydataTableColumns = xlsTable.Columns.Count

                '加载到DataGridView控件
                Me.DataGridView1.Columns.Clear()
                Me.DataGridView1.DataSource = xlsTable
                SetDataGridView(0)
                MsgBox("文件读取完毕！", MsgBoxStyle.Information, "成功")

            ElseIf fileExtd = "kml" Then            '读取kml文件数据

                Dim coord As New Collection
                Dim coordCut As New Collection
                Dim coordMember As New Object
                ' When CheckCoord rejects the file, coord stays an empty collection, and the count
                ' test below reports the failure.
                If CheckCoord(openPath) = True Then coord = GetKmlCollection(openPath)
                If coord.Count = 0 Then
                    MsgBox("读取失败，详见下：" + ControlChars.Lf + _
                        "1、您导入的kml文件必须符合谷歌地球的编码规范，请尝试在谷歌地球中打开该文件，如果能正常打开，则另存该文件并重新用本软件打开；" + ControlChars.Lf + _
                        "2、尝试用记事本打开kml文件，检查文件的第二行是否有kml、gx及atom的属性，并与标准的谷歌地球kml文件进行对比，确保属性正确；" + ControlChars.Lf + _
                        "3、请检查kml文件中的<coordinates>节点是否均为空，如果为空则说明文件不包含坐标数据；" + ControlChars.Lf + _
                        "4、如果经过上述检查仍未能解决您的问题，则请参阅本软件的详细说明文档以解决该问题。", MsgBoxStyle.Information, "失败")
                    Exit Sub
                End If

                ' The trimmed collection, not the raw one, is what fills the grid.
                coordCut = CutKmlCoordCollection(coord)

                With Me.DataGridView1
                    ' Rows.Clear and Rows.Add only work on an unbound grid, so an xls load is unbound
                    ' first, and SetDataGridView re-adds the columns that unbinding drops.
                    .DataSource = Nothing
                    SetDataGridView(0)
                    .Rows.Clear()
                    Dim korder As Integer = 1
                    ' Members are read late-bound by property name, so each item must expose
                    ' number, latitude, longitude, elevation and description.
                    For Each coordMember In coordCut
                        .Rows.Add()
                        ' The grid was just cleared, so row korder-1 is the row that Rows.Add has
                        ' just created.
                        .Rows(korder - 1).Cells(0).Value = coordMember.number
                        .Rows(korder - 1).Cells(1).Value = coordMember.latitude
                        .Rows(korder - 1).Cells(2).Value = coordMember.longitude
                        .Rows(korder - 1).Cells(3).Value = coordMember.elevation
                        .Rows(korder - 1).Cells(4).Value = coordMember.description
                        korder = korder + 1
                    Next
                End With
                MsgBox("文件读取完毕！", MsgBoxStyle.Information, "成功")

            ElseIf fileExtd = "gpx" Then            '读取gpx文件数据
                Dim coord As New Collection
                Dim coordMember As New Object
                ' GPX points go straight into the grid, with no validity check and no trimming
                ' step.
                coord = GetGpxCollection(openPath)
                If coord.Count = 0 Then
                    MsgBox("读取失败，详见下：" + ControlChars.Lf + _
                        "1、您导入的gpx文件必须符合GPX交换格式，请尝试在Mapsource、GisOffice或者Global Mapper中打开该文件，如果能正常打开，则另存该文件并重新用本软件打开；" + ControlChars.Lf + _
                        "2、尝试用记事本打开gpx文件，检查文件的第二行是否有xsi及schemaLocation属性，并与标准的GPX交换格式文件进行对比，确保属性正确；" + ControlChars.Lf + _
                        "3、请检查gpx文件中的<wpt>或<rtept>节点是否均为空，如果为空则说明文件不包含坐标数据；" + ControlChars.Lf + _
                        "4、如果经过上述检查仍未能解决您的问题，则请参阅本软件的详细说明文档以解决该问题。", MsgBoxStyle.Information, "失败")
                Else
                    With Me.DataGridView1
                        .DataSource = Nothing  '解除xls的数据绑定
                        SetDataGridView(0)
                        .Rows.Clear()
                        Dim korder As Integer = 1
                        For Each coordMember In coord
                            .Rows.Add()
                            .Rows(korder - 1).Cells(0).Value = coordMember.number
                            .Rows(korder - 1).Cells(1).Value = coordMember.latitude
                            .Rows(korder - 1).Cells(2).Value = coordMember.longitude
                            .Rows(korder - 1).Cells(3).Value = coordMember.elevation
                            .Rows(korder - 1).Cells(4).Value = coordMember.description
                            korder = korder + 1
                        Next
                    End With
                    MsgBox("文件读取完毕！", MsgBoxStyle.Information, "成功")
                End If
            End If
        Catch ex As Exception
            MsgBox("系统在执行数据处理时出现错误，原因如下：" + ControlChars.CrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    '加载到DataGrid控件
    Public Shared Function GetExcelToDataTableBySheet(ByVal FileFullPath As String) As DataTable
        Dim strConBuilder As New System.Data.OleDb.OleDbConnectionStringBuilder
        ' The Jet 4.0 provider with "Excel 8.0" reads the older binary .xls format. HDR=No treats
        ' the first row as data, so columns are named F1, F2 and so on. IMEX=1 reads mixed-type
        ' columns as text.
        strConBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
        strConBuilder.DataSource = FileFullPath
        strConBuilder("Extended Properties") = "Excel 8.0;HDR=No;IMEX=1"
        Dim strCon As String = strConBuilder.ConnectionString
        Dim myConn As New System.Data.OleDb.OleDbConnection(strCon)
        Try
            myConn.Open()
            Dim schemaTable As DataTable = myConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
            ' Column 2 of the schema rows is TABLE_NAME, so only the first sheet the provider
            ' lists is read.
            Dim strTableName As String = schemaTable.Rows(0)(2).ToString().Trim()
            ' The provider quotes sheet names that contain spaces, so "'My Sheet$'" becomes "[My
            ' Sheet$]" for the query.
            strTableName = "[" + strTableName.Replace("'", "") + "]"

            '---如果SheetName是Sheet名的话---
            Dim strCom As String = "SELECT * FROM " + strTableName
            Dim ds As New Data.DataSet
            ' The adapter opens its own connection from the same string; myConn serves only the
            ' schema lookup.
            Dim myCommand As New System.Data.OleDb.OleDbDataAdapter(strCom, strCon)
            myCommand.Fill(ds, "Rwb")
            myConn.Close()
            Return ds.Tables(0)
        Catch ex As Exception
            myConn.Close()  '出错时也关闭连接
            MsgBox("系统在执行SetDataGridView()函数时出现错误，原因如下：" + ControlChars.CrLf + ex.Message, MsgBoxStyle.Exclamation, "错误")
            Return Nothing
        End Try
    End Function

    '清空主界面控件和内部变量的函数
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Unbinding must come first, because Rows.Clear throws on a data-bound grid; the columns
        ' removed with the binding are then rebuilt.
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.Rows.Clear()
        SetDataGridView(0)
    End Sub

    '另存数据
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        DataGridDataSaveAs()
    End Sub

    '打开信息窗口函数
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            VisitLink()
        Catch ex As Exception
        End Try
    End Sub

    '使用默认浏览器打开本函数中提供的网址
    Public Sub VisitLink()
        System.Diagnostics.Process.Start("http://www.geotools.example")
    End Sub

    '颜色配置函数
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Shown modeless and owned by the main window, so it stays above it without blocking it.
        FormColor.Show(Me)
    End Sub

    '帮助函数
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        FormHelp.Show(Me)
    End Sub

    '投影地标函数
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The buttons each pass one code from 1 to 6 to the shared routine, which reads the grid
        ' and chooses the output type.
        RealDataGridData(1)
    End Sub

    '投影路径函数
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RealDataGridData(2)
    End Sub

    '投影断线函数
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        RealDataGridData(3)
    End Sub

    '投影矿界函数
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        RealDataGridData(4)
    End Sub

    '投影多边形函数
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        RealDataGridData(5)
    End Sub

    '开启线程，从网络加载Gif图片
    Public Sub BackgroundProcess()
        ' Any network or image error is swallowed, leaving the designer's picture in place.
        Try
            Dim reqGIF As WebRequest = WebRequest.Create("http://www.geotools.example/logo.gif")
            Dim resGIF As WebResponse = reqGIF.GetResponse()
            Dim stream_resGIF As System.IO.Stream = resGIF.GetResponseStream()
            Dim bmpGif As New Bitmap(stream_resGIF)
            ' The bitmap is decoded on this worker thread, but it is assigned to the control only
            ' through Invoke on the UI thread.
            Me.Invoke(New MethodInvoker(Sub() Me.PictureBox1.Image = bmpGif))  '控件只在界面线程中修改
        Catch ex As Exception
        End Try
    End Sub

    '打开网站
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("http://www.geotools.example")
    End Sub

    '投影点线面函数
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Code 6 is the combined point, line and polygon output.
        RealDataGridData(6)
    End Sub
End Class
