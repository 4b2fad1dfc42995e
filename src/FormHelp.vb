''' <summary>
''' 使用帮助窗口：只读的说明文字来自InitializeComponent。
''' </summary>
Public Class FormHelp

End Class
