Imports System.Reflection

''' <summary>
''' 测试辅助：取程序自己的主窗口（My.Forms.FormMain），并应答按钮弹出的模态对话框。
''' </summary>
Module Driver
    '程序的默认主窗口
    Public ReadOnly Property Main As FormMain
        Get
            ' The project's default FormMain instance; StartTests sets it to Nothing to get a new
            ' window on the next access.
            Return Global.ExcelToKml.My.MyProject.Forms.FormMain
        End Get
    End Property

    '运行action；期间的文件对话框以answer为文件名（Nothing为取消），颜色对话框以answer为颜色，
    '消息框以reply应答。返回各消息框的文字。
    Function Run(ByVal action As Action, Optional ByVal answer As Object = Nothing, Optional ByVal reply As DialogResult = DialogResult.No) As List(Of String)
        Dim messages As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread and a modal dialog's own message loop keeps
        ' it ticking, so the handler can answer dialogs while action() is blocked in ShowDialog or
        ' MsgBox.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' The open forms are copied first because answering a dialog closes it and changes
                ' Application.OpenForms.
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not frm.Modal Then Continue For
                    ' The dialog forms keep their FileDialog or ColorDialog in a private owner
                    ' field; a modal form without one is treated as a message box below.
                    Dim owner As Object = Field(frm, "owner")
                    If TypeOf owner Is FileDialog Then
                        If answer Is Nothing Then
                            frm.DialogResult = DialogResult.Cancel
                        Else
                            '如同用户输入文件名后点击"打开"或"保存"
                            Field(owner, "fileNameComboBox").Text = answer
                            Field(owner, "openSaveButton").PerformClick()
                        End If
                    ElseIf TypeOf owner Is ColorDialog Then
                        ' answer must be a Color here; it is set late-bound.
                        owner.Color = answer
                        frm.DialogResult = DialogResult.OK
                    Else
                        messages.Add(Field(frm, "msgbox_text"))
                        frm.DialogResult = reply
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Stopping the timer in Finally keeps it from answering dialogs of later Run calls,
            ' even when action throws.
            timer.Stop()
        End Try
        Return messages
    End Function

    'Mono的对话框窗体及FileDialog的私有字段
    Private Function Field(ByVal obj As Object, ByVal name As String) As Object
        ' GetField on a derived type does not return private fields of its base class, so fields
        ' of OpenFileDialog and SaveFileDialog are looked up on FileDialog.
        Dim type As Type = If(TypeOf obj Is FileDialog, GetType(FileDialog), obj.GetType())
        Dim fi As FieldInfo = type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A missing field gives Nothing rather than an exception.
        Return If(fi Is Nothing, Nothing, fi.GetValue(obj))
    End Function

    '清空页面后按行填入表格；Nothing为空行
    Sub FillGrid(ByVal ParamArray rows As String()())
        ' Button2 clears the grid first, as GridTests checks.
        Main.Button2.PerformClick()
        For Each row As String() In rows
            Main.DataGridView1.Rows.Add(If(row, New String() {}))
        Next
    End Sub

    '表格中的各行（不含新行）
    Function GridRows() As List(Of String)
        Dim rows As New List(Of String)
        For Each row As DataGridViewRow In Main.DataGridView1.Rows
            ' Up to five cells per row joined by "|", e.g. a row with only number, latitude and
            ' longitude reads "W2|39.8|116.5||".
            If Not row.IsNewRow Then rows.Add(String.Join("|", row.Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) c.FormattedValue)))
        Next
        Return rows
    End Function

    '点击主窗口上的控件
    Sub Click(ByVal name As String)
        ' Controls.Find searches nested controls too; the first match is clicked, and no match
        ' throws.
        Click(Main.Controls.Find(name, True)(0))
    End Sub

    Sub Click(ByVal ctl As Control)
        ' Calling the protected OnClick raises Click also on controls without PerformClick, such
        ' as labels and picture boxes.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    '临时目录中的文件路径
    Function TempFile(ByVal name As String) As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ExcelToKmlTests")
        IO.Directory.CreateDirectory(dir)
        Dim path As String = IO.Path.Combine(dir, name)
        ' A file left from an earlier run is removed so tests can check whether a file was
        ' written.
        IO.File.Delete(path)
        Return path
    End Function

    '测试数据文件
    Function Data(ByVal name As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(Driver).Assembly.CodeBase).LocalPath), "data", name)
    End Function
End Module
