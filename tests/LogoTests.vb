''' <summary>
''' Clicks the logo and checks that the expected site address reaches the browser: a shell script
''' set as BROWSER writes what it receives to a file, polled for up to five seconds.
''' </summary>
Public Class LogoTests
    <Fact>
    Public Sub LogoClickHandsTheWebSiteToTheBrowser()
        '以脚本作浏览器，脚本把收到的网址写入文件
        Dim url As String = TempFile("网址.txt")
        Dim script As String = TempFile("browser.sh")
        IO.File.WriteAllText(script, "echo ""$1"" > '" & url & "'" & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & script)
        Main.Show()
        Click(Main.PictureBox1)
        Dim waited As Integer = 0
        While Not (IO.File.Exists(url) AndAlso IO.File.ReadAllText(url) <> "") AndAlso waited < 5000
            Threading.Thread.Sleep(100)
            waited += 100
        End While
        Assert.Equal("http://www.geotools.example", IO.File.ReadAllText(url).Trim())
    End Sub
End Class
