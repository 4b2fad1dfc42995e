' 替身（stand-in）：Windows 上 System.Diagnostics.Process.Start(网址) 用默认浏览器打开网址，
' Debian 的 Mono 6.8 不再把网址交给桌面，调用时抛出 Win32Exception。
' 这里只写 FormMain 调用的 Start(String)，网址交给 xdg-open（xdg-utils）在用户的浏览器中打开。
' 仅在非 Windows 系统编译进程序（见 src/ExcelToKml.vbproj），调用处的代码不变。
Namespace Global.System.Diagnostics

    Public Class Process
        '用xdg-open打开网址，不等待其结束
        Public Shared Sub Start(ByVal fileName As String)
            Shell("xdg-open " & fileName)
        End Sub
    End Class

End Namespace
