''' <summary>
''' 投影设置窗口：各分组中Tag为Setting.xml键名的控件，加载时用GetXML读取，保存时用SetXML写入。
''' </summary>
Public Class FormColor
    '配置文件路径，与各投影函数读取的相同
    Dim SettingFile As String = Application.StartupPath & "\" & "Setting.xml"
    '用户图标文件列表，第N项对应"user,N"
    Dim IcoList As Collection

    '窗体加载函数
    Private Sub FormColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadIcoList runs first so both icon combo boxes hold their items before the loop sets
        ' SelectedIndex from the saved keys; any failure in the loop, such as a key without a
        ' comma, ends loading with the message below.
        Try
            LoadIcoList()
            For Each ctl As Control In SettingControls()
                Dim strValue As String = GetXML(ctl.Tag, SettingFile)
                If TypeOf ctl Is Label Then
                    ' 色块：RRGGBB转为颜色显示
                    ctl.BackColor = ColorTranslator.FromOle(TranRGB(strValue))
                ElseIf ctl Is Me.ComboBox3 Then
                    ' ComboBox3 is tested before the general ComboBox case because it holds an
                    ' altitude mode translated by SeaHeightEngToChs, not an icon key.
                    Me.ComboBox3.SelectedItem = SeaHeightEngToChs(strValue)
                ElseIf TypeOf ctl Is ComboBox Then
                    ' The saved key becomes an item position, e.g. "sys,105" gives 4 and "user,2"
                    ' gives 17.
                    CType(ctl, ComboBox).SelectedIndex = IcoIndex(strValue)
                Else
                    ctl.Text = strValue
                End If
            Next
        Catch ex As Exception
            MsgBox("系统在执行FormColor_Load()函数时出现错误，原因如下：" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "错误")
        End Try
    End Sub

    '保存设置函数
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' bl turns False on any failed SetXML, but the loop still writes the remaining keys.
        Dim bl As Boolean = True
        Dim strValue As String
        For Each ctl As Control In SettingControls()
            If TypeOf ctl Is Label Then
                ' The chosen colour goes back to RRGGBB text, the form TranRGB read at load.
                strValue = TranToGE(ctl.BackColor)
            ElseIf ctl Is Me.ComboBox3 Then
                strValue = SeaHeightChsToEng(ctl.Text)
            ElseIf TypeOf ctl Is ComboBox Then
                ' Inverse of IcoIndex, e.g. position 17 is saved as "user,2".
                strValue = IcoKey(CType(ctl, ComboBox).SelectedIndex)
            Else
                strValue = ctl.Text
            End If
            If SetXML(ctl.Tag, strValue, SettingFile) = False Then bl = False
        Next
        If bl = True Then
            MsgBox("恭喜，设置保存完毕！", MsgBoxStyle.Information, "成功")
        Else
            MsgBox("糟糕，设置保存失败，请检查Setting.xml是否可写！", MsgBoxStyle.Information, "失败")
        End If
    End Sub

    '关闭窗口
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    '点击色块，用ColorDialog选择颜色
    Private Sub ColorLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click, Label8.Click, Label12.Click, Label14.Click, Label18.Click, Label20.Click, Label22.Click
        ' sender is used late-bound, so any of the listed labels starts the dialog from its own
        ' colour and takes the new one only on OK.
        Me.ColorDialog1.Color = sender.BackColor
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then sender.BackColor = Me.ColorDialog1.Color
    End Sub

    '添加用户图标文件到User.xml
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        With Me.OpenFileDialog1
            .FileName = ""
            .Filter = "图标文件(*.png;*.ico;*.gif;*.jpg;*.bmp)|*.png;*.ico;*.gif;*.jpg;*.bmp"
            .Title = "添加图标"
            .ShowDialog()
        End With
        ' FileName was cleared above, so an empty name means the dialog was cancelled.
        If Me.OpenFileDialog1.FileName = "" Then Exit Sub
        ' Reloading puts the new icon at the end of both combo boxes while keeping their
        ' selections.
        If AddIcoAddressToXml(Me.OpenFileDialog1.FileName) = True Then LoadIcoList()
    End Sub

    '预览所选图标
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged
        Dim pic As PictureBox = IIf(sender Is Me.ComboBox1, Me.PictureBox1, Me.PictureBox2)
        ' Positions 0 to 15 are system icons stored as resources named "101" to "116"; later ones
        ' are files from IcoList, which is 1-based, so position 16 opens IcoList(1).
        If sender.SelectedIndex < 16 Then
            pic.Image = My.Resources.ResourceManager.GetObject(CStr(101 + sender.SelectedIndex))
        Else
            pic.Image = Image.FromFile(IcoList(sender.SelectedIndex - 15))
        End If
    End Sub

    '各分组中Tag为键名的控件
    Private Function SettingControls() As Collection
        Dim clt As New Collection
        ' Only children of the form's direct controls are searched, one level deep, and each such
        ' child with any Tag counts as a setting.
        For Each grp As Control In Me.Controls
            For Each ctl As Control In grp.Controls
                If Not IsNothing(ctl.Tag) Then clt.Add(ctl)
            Next
        Next
        Return clt
    End Function

    '填充两个图标下拉框：16个系统图标sys,101至sys,116，其后为User.xml中的用户图标
    Private Sub LoadIcoList()
        IcoList = ReadIcoAddressFromXml()
        For Each cbo As ComboBox In New ComboBox() {Me.ComboBox1, Me.ComboBox2}
            ' Items.Clear resets the selection, so the old position is put back after refilling.
            Dim i As Integer = cbo.SelectedIndex
            cbo.Items.Clear()
            For n As Integer = 101 To 116
                cbo.Items.Add("系统图标 " & n)
            Next
            For Each strIco As String In IcoList
                cbo.Items.Add("用户图标 " & strIco)
            Next
            cbo.SelectedIndex = i
        Next
    End Sub

    '"kind,number"转为下拉框序号
    Private Function IcoIndex(ByVal str1 As String) As Integer
        ' Any kind other than "sys" is read as a user icon: "sys,101" gives 0, "user,1" gives 16.
        If Split(str1, ",")(0) = "sys" Then Return CInt(Split(str1, ",")(1)) - 101
        Return CInt(Split(str1, ",")(1)) + 15
    End Function

    '下拉框序号转为"kind,number"，用户图标的number从1起，与PointWebStr一致
    Private Function IcoKey(ByVal index As Integer) As String
        If index < 16 Then Return "sys," & (101 + index)
        Return "user," & (index - 15)
    End Function
End Class
