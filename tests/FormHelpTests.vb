''' <summary>
''' Opens help through Button9 and checks that its text names the point number, latitude and
''' longitude columns.
''' </summary>
Public Class FormHelpTests
    <Fact>
    Public Sub Button9OpensHelpNamingTheRequiredColumns()
        Main.Show()
        Main.Button9.PerformClick()
        Dim form As FormHelp = Global.ExcelToKml.My.MyProject.Forms.FormHelp
        Assert.True(form.Visible)
        For Each column As String In {"点号", "纬度", "经度"}
            Assert.Contains(column, form.RichTextBox1.Text)
        Next
        form.Close()
    End Sub
End Class
