''' <summary>
''' Drives FormColor through the main window's Button8 and checks that what it saves to Setting.xml
''' changes the next KML export and that added icons are stored as user,N keys. Each test opens the
''' form, answers its dialogs with Run, saves with Button2 and closes it before exporting or reading
''' the file. The Finally blocks rebuild Setting.xml with BuildNewConfigXmlFile and delete User.xml,
''' so later tests start from default settings whatever the assertions do.
''' </summary>
Public Class FormColorTests
    Private ReadOnly SettingFile As String = Application.StartupPath & "/Setting.xml"

    '打开投影设置窗口，与用户点击Button8相同
    Private Function OpenFormColor() As FormColor
        Main.Show()
        Main.Button8.PerformClick()
        Return Global.ExcelToKml.My.MyProject.Forms.FormColor
    End Function

    <Fact>
    Public Sub SavedSettingsReachTheNextExport()
        Dim kml As String = TempFile("设置.kml")
        Try
            Dim form As FormColor = OpenFormColor()
            '点击标签常态颜色的色块，在颜色对话框中选择颜色
            Run(Sub() Click(form.Label6), Color.FromArgb(&H12, &H34, &H56))
            form.ComboBox3.SelectedItem = "相对于地面"
            form.ComboBox1.SelectedIndex = 4
            Assert.Equal({"恭喜，设置保存完毕！"}, Run(Sub() form.Button2.PerformClick()))
            form.Close()

            FillGrid({"P1", "39.9", "116.4"}, {"P2", "39.8", "116.5"})
            Run(Sub() Main.Button3.PerformClick(), kml)
            Dim text As String = IO.File.ReadAllText(kml)
            ' Label6's colour, red 12, green 34, blue 56, is written in KML aabbggrr order with
            ' full alpha.
            Assert.Contains("<color>FF563412</color>", text)
            Assert.Contains("<altitudeMode>relativeToGround</altitudeMode>", text)
            ' ComboBox1 position 4 is saved as "sys,105", which the export resolves to this icon.
            Assert.Contains("<href>http://maps.google.com/mapfiles/kml/pushpin/purple-pushpin.png</href>", text)
        Finally
            BuildNewConfigXmlFile(SettingFile)
        End Try
    End Sub

    <Fact>
    Public Sub AddedUserIconIsStoredAsUserNAndResolvedByPointWebStr()
        Dim userXml As String = Application.StartupPath & "/User.xml"
        Dim icons As String() = {TempFile("图标1.png"), TempFile("图标2.png")}
        Try
            IO.File.Delete(userXml)
            For Each icon As String In icons
                Using bmp As New Bitmap(8, 8)
                    bmp.Save(icon, Imaging.ImageFormat.Png)
                End Using
            Next
            Dim form As FormColor = OpenFormColor()
            For Each icon As String In icons
                Run(Sub() form.Button1.PerformClick(), icon)
            Next
            ' 16 system icons plus the two added user icons; position 17 is the second, saved as
            ' "user,2".
            Assert.Equal(18, form.ComboBox1.Items.Count)
            form.ComboBox1.SelectedIndex = 17
            Run(Sub() form.Button2.PerformClick())
            form.Close()
            Assert.Equal("user,2", GetXML("PointNormalPic", SettingFile))
            Assert.Equal(icons(1), PointWebStr(GetXML("PointNormalPic", SettingFile)))
        Finally
            IO.File.Delete(userXml)
            BuildNewConfigXmlFile(SettingFile)
        End Try
    End Sub
End Class
