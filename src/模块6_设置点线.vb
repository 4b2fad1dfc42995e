''' <summary>
''' Converts the values written into point, line and area properties: hex colour strings,
''' altitude-mode labels and icon addresses. TranRGB splits a six-digit hex string into three pairs,
''' decodes each with WordToNum and packs them with RGB. TranToGE goes the other way from a Color,
''' padding each channel with AddStr. ChangeOrder swaps the outer pairs. The SeaHeight pair maps
''' Chinese altitude labels to KML altitudeMode keywords and back. PointWebStr turns a "kind,number"
''' setting into an icon address, using built-in Google map icon addresses for "sys" and the user
''' list from ReadIcoAddressFromXml otherwise.
''' </summary>
Module 模块6_设置点线
    '写点线面标签属性值的模块
    Function TranRGB(ByVal str1 As String) As Integer    '将6位大写16进制字符串转换为RGB数值，KML默认form为ABGR 
        '黑色000000 红色ff000def 绿色ff49de81 蓝色fffdebbd
        Dim Red, Green, Blue As Long
        Dim StrRed, StrGreen, StrBlue As String
        Try
            ' Pairs are taken at positions 1, 3 and 5, e.g. "80FF00" gives "80", "FF", "00", which
            ' decode to 128, 255 and 0; RGB packs red into the low byte, so 128 + 255*256 +
            ' 0*65536 = 65408.
            StrRed = Mid(str1, 1, 2)
            StrGreen = Mid(str1, 3, 2)
            StrBlue = Mid(str1, 5, 2)
            Red = WordToNum(StrRed)
            Green = WordToNum(StrGreen)
            Blue = WordToNum(StrBlue)  '将十六进制数还原为十进制数
            TranRGB = RGB(Red, Green, Blue)
        Catch ex As Exception
            ' Any failure, such as a non-hex character rejected by CInt inside WordToNum, is shown
            ' in a message box and 0 (black) is returned instead of propagating.
            MsgBox("系统在执行TranRGB()函数时出现错误，原因如下：" & vbCrLf & ex.Message, vbExclamation + vbOKOnly, "错误")
            TranRGB = 0
        End Try
    End Function

    Function TranToGE(ByVal nColor As System.Drawing.Color) As String  '颜色转换十六进制
        Dim Red, Green, Blue As String
        Dim StrRed, StrGreen, StrBlue As String
        ' Hex drops leading zeros, so a channel of 5 becomes "5" and relies on AddStr for the
        ' second digit; e.g. Color (255, 128, 0) yields "FF8000".
        Red = Hex(nColor.R)  '将十进制数转换为16进制数
        Green = Hex(nColor.G)
        Blue = Hex(nColor.B)
        StrRed = AddStr(Red) '调用AddSTR函数，以保证ColorString是6位的
        StrGreen = AddStr(Green)
        StrBlue = AddStr(Blue)
        TranToGE = Trim(StrRed) + Trim(StrGreen) + Trim(StrBlue)
    End Function
    Function AddStr(ByVal str1 As String) As String
        ' Only one-character input is padded; a Byte channel never gives more than two hex digits.
        If Len(str1) = 1 Then AddStr = "0" + Trim(str1) Else AddStr = str1
    End Function

    '完成字符到数字的转换函数
    Function WordToNum(ByVal H As String) As Integer   '16进制数转换成10进制（大写）
        ' A leading "0" is stripped by keeping only the second character, e.g. "0A" becomes "A".
        If Mid$(H, 1, 1) = "0" Then H = Mid$(H, 2, 1)
        H = UCase$(H)
        Dim i As Integer, A As Integer
        Dim c As String, b As Integer
        A = 0
        For i = 1 To Len(H)
            ' Right$ then Left$ picks the i-th character counted from the right, so i is the
            ' digit's place and its weight is 16^(i-1); "FF" gives 15 + 15*16 = 255.
            c = Left$(Right$(H, i), 1)
            Select Case c
                Case "A"
                    b = 10
                Case "B"
                    b = 11
                Case "C"
                    b = 12
                Case "D"
                    b = 13
                Case "E"
                    b = 14
                Case "F"
                    b = 15
                Case Else
                    ' Digits 0 to 9 go through CInt; any other character makes CInt throw, which
                    ' the caller must catch.
                    b = CInt(c)
            End Select
            A = A + b * (16 ^ (i - 1))
        Next
        WordToNum = A
    End Function
    Function SeaHeightChsToEng(ByVal str1 As String) As String
        ' Unrecognised labels fall back to "absolute", so the result is always a valid keyword.
        Select Case str1
            Case "贴近地面"
                SeaHeightChsToEng = "clampToGround"
            Case "贴近海底"
                SeaHeightChsToEng = "clampToSeaFloor"
            Case "相对于地面"
                SeaHeightChsToEng = "relativeToGround"
            Case "相对于海底"
                SeaHeightChsToEng = "relativeToSeaFloor"
            Case "绝对高度"
                SeaHeightChsToEng = "absolute"
            Case Else
                SeaHeightChsToEng = "absolute"
        End Select

    End Function
    Function SeaHeightEngToChs(ByVal str1 As String) As String
        ' Any unknown keyword maps to the absolute-height label, matching the fallback of
        ' SeaHeightChsToEng.
        Select Case str1
            Case "clampToGround"
                SeaHeightEngToChs = "贴近地面"
            Case "clampToSeaFloor"
                SeaHeightEngToChs = "贴近海底"
            Case "relativeToGround"
                SeaHeightEngToChs = "相对于地面"
            Case "relativeToSeaFloor"
                SeaHeightEngToChs = "相对于海底"
            Case "absolute"
                SeaHeightEngToChs = "绝对高度"
            Case Else
                SeaHeightEngToChs = "绝对高度"
        End Select

    End Function

    Function ChangeOrder(ByVal str1 As String) As String

        ' Reverses the byte pairs, e.g. "80FF00" becomes "00FF80", turning RRGGBB into the BBGGRR
        ' order that KML colours use after the alpha byte.
        ChangeOrder = Mid(str1, 5, 2) + Mid(str1, 3, 2) + Mid(str1, 1, 2)

    End Function
    Function PointWebStr(ByVal str1 As String) As String  '返回点图标所在的网络地址
        Dim ColIco As New Collection
        Dim selfips, selfipg, selfipl, selfipp, selfipu, selfipr, selfipw, selfipy As String      '网络默认的8个地址
        Dim svgipsA, svgipsB, svgipsC, svgipsD, svgipsbblu, svgipsbgrn, svgipsbltblu, svgipsbpink As String '网络默认的8个字母地址
        selfips = "http://maps.google.com/mapfiles/kml/pushpin/blue-pushpin.png"
        selfipg = "http://maps.google.com/mapfiles/kml/pushpin/grn-pushpin.png"
        selfipl = "http://maps.google.com/mapfiles/kml/pushpin/ltblu-pushpin.png"
        selfipp = "http://maps.google.com/mapfiles/kml/pushpin/pink-pushpin.png"
        selfipu = "http://maps.google.com/mapfiles/kml/pushpin/purple-pushpin.png"
        selfipr = "http://maps.google.com/mapfiles/kml/pushpin/red-pushpin.png"
        selfipw = "http://maps.google.com/mapfiles/kml/pushpin/wht-pushpin.png"
        selfipy = "http://maps.google.com/mapfiles/kml/pushpin/ylw-pushpin.png"
        svgipsA = "http://maps.google.com/mapfiles/kml/paddle/A.png"
        svgipsB = "http://maps.google.com/mapfiles/kml/paddle/B.png"
        svgipsC = "http://maps.google.com/mapfiles/kml/paddle/C.png"
        svgipsD = "http://maps.google.com/mapfiles/kml/paddle/D.png"
        svgipsbblu = "http://maps.google.com/mapfiles/kml/paddle/blu-blank.png"
        svgipsbgrn = "http://maps.google.com/mapfiles/kml/paddle/grn-blank.png"
        svgipsbltblu = "http://maps.google.com/mapfiles/kml/paddle/ltblu-blank.png"
        svgipsbpink = "http://maps.google.com/mapfiles/kml/paddle/pink-blank.png"


        Dim type, typenum As String
        ' The setting must contain a comma, as in the default "sys,101"; without one, index 1 of
        ' Split is out of range and throws.
        type = Split(str1, ",")(0)
        typenum = Split(str1, ",")(1)
        If type = "sys" Then
            ' Codes 101 to 108 pick pushpins and 109 to 116 pick paddle icons; any other code
            ' leaves type holding "sys", and that text is returned.
            Select Case typenum
                Case "101"
                    type = selfips
                Case "102"
                    type = selfipg
                Case "103"
                    type = selfipl
                Case "104"
                    type = selfipp
                Case "105"
                    type = selfipu
                Case "106"
                    type = selfipr
                Case "107"
                    type = selfipw
                Case "108"
                    type = selfipy
                Case "109"
                    type = svgipsA
                Case "110"
                    type = svgipsB
                Case "111"
                    type = svgipsC
                Case "112"
                    type = svgipsD
                Case "113"
                    type = svgipsbblu
                Case "114"
                    type = svgipsbgrn
                Case "115"
                    type = svgipsbltblu
                Case "116"
                    type = svgipsbpink
            End Select
        Else
            ' The number is a 1-based position in the Collection read from User.xml; a position
            ' beyond its count makes the Collection raise an error.
            ColIco = ReadIcoAddressFromXml()
            type = ColIco(CInt(typenum))
        End If

        PointWebStr = type
    End Function

End Module
