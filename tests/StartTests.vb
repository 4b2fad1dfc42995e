''' <summary>
''' Deletes Setting.xml and drops the default main window so that showing it creates a new form,
''' which must set the five column headers and write a new Setting.xml holding the listed keys.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsWithGridAndCreatesSetting()
        Dim settingFile As String = Application.StartupPath & "/Setting.xml"
        IO.File.Delete(settingFile)
        Global.ExcelToKml.My.MyProject.Forms.FormMain = Nothing
        Main.Show()
        Assert.Equal({"点号 Number", "纬度 Latitude", "经度 Longitude", "高度 Elevation", "描述 Description"},
                     Main.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
        Assert.True(IO.File.Exists(settingFile))
        For Each key As String In {"PointNormalPic", "LabelAvtiveRate", "LineNormalColor", "AreaNormalColor", "GpxText", "SeaHeightCombo"}
            Assert.NotNull(ExcelToKml.GetXML(key, settingFile))
        Next
    End Sub
End Class
