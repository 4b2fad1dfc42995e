' 替身（stand-in）：Windows 的 Microsoft.Jet.OLEDB.4.0 提供程序（System.Data.OleDb）在 Mono 下不存在。
' 这里只写 FormMain.GetExcelToDataTableBySheet 调用的成员，.xls 工作簿交给 ExcelDataReader 读取。
' 仅在非 Windows 系统编译进程序（见 src/ExcelToKml.vbproj），调用处的代码不变。
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    '连接字符串：Provider、Data Source及"Extended Properties"
    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property Provider() As String
            Get
                Return Me("Provider")
            End Get
            Set(ByVal value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource() As String
            Get
                Return Me("Data Source")
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Tables here is a new random Guid on each run, unlike System.Data.OleDb, where it is a fixed
    ''' value; GetOleDbSchemaTable below ignores it anyway.
    ''' </summary>
    Public NotInheritable Class OleDbSchemaGuid
        '工作表（数据表）的架构
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Private ReadOnly FilePath As String
        Private SheetNames As New List(Of String)

        Public Sub New(ByVal connectionString As String)
            Dim strConBuilder As New OleDbConnectionStringBuilder
            strConBuilder.ConnectionString = connectionString
            FilePath = strConBuilder.DataSource
        End Sub

        '打开工作簿，按顺序记下各工作表名；文件不存在或不是.xls时抛出异常
        Public Sub Open()
            Using stream As IO.Stream = IO.File.OpenRead(FilePath), reader As IExcelDataReader = ExcelReaderFactory.CreateBinaryReader(stream)
                Do
                    SheetNames.Add(reader.Name)
                Loop While reader.NextResult()
            End Using
        End Sub

        '工作簿在Open中已读完并关闭
        Public Sub Close()
        End Sub

        '每个工作表一行，第2列TABLE_NAME为"表名$"，含空格的表名两边加单引号
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' The schema and restrictions arguments are ignored and every sheet is listed, whereas
            ' the real provider filters by them and returns more columns than these four.
            Dim schemaTable As New DataTable
            For Each strColumn As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                schemaTable.Columns.Add(strColumn)
            Next
            For Each strName As String In SheetNames
                strName = strName & "$"
                If strName.Contains(" ") Then strName = "'" & strName & "'"
                schemaTable.Rows.Add(Nothing, Nothing, strName, "TABLE")
            Next
            Return schemaTable
        End Function

        '读取一个工作表：HDR=No，每行都是数据，列名F1、F2……，空单元格为DBNull
        Friend Function ReadSheet(ByVal sheetName As String) As DataTable
            Using stream As IO.Stream = IO.File.OpenRead(FilePath), reader As IExcelDataReader = ExcelReaderFactory.CreateBinaryReader(stream)
                Do
                    If reader.Name = sheetName Then
                        Dim sheetTable As New DataTable
                        For i As Integer = 1 To reader.FieldCount
                            sheetTable.Columns.Add("F" & i)
                        Next
                        While reader.Read()
                            Dim sheetRow As DataRow = sheetTable.NewRow()
                            For i As Integer = 0 To reader.FieldCount - 1
                                If reader.GetValue(i) IsNot Nothing Then sheetRow(i) = Convert.ToString(reader.GetValue(i))
                            Next
                            sheetTable.Rows.Add(sheetRow)
                        End While
                        Return sheetTable
                    End If
                Loop While reader.NextResult()
            End Using
            Throw New ArgumentException("找不到工作表：" & sheetName)
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly SelectText As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            SelectText = selectCommandText
            Connection = New OleDbConnection(selectConnectionString)
        End Sub

        '执行 SELECT * FROM [表名$]，结果以srcTable为名放入dataSet
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            ' Only this exact query shape is accepted, where the real adapter hands any command
            ' text to the provider.
            Dim m As Match = Regex.Match(SelectText, "^SELECT \* FROM \[(.+)\$\]$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New NotSupportedException("不支持的查询：" & SelectText)
            Dim sheetTable As DataTable = Connection.ReadSheet(m.Groups(1).Value)
            sheetTable.TableName = srcTable
            dataSet.Tables.Add(sheetTable)
            Return sheetTable.Rows.Count
        End Function
    End Class

End Namespace
