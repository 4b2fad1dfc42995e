<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHelp
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 12)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(721, 234)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = "一、数据表格" & ControlChars.CrLf & _
            "  每个点占一行：点号、纬度、经度三项缺一不可，高度和描述可以留空。" & ControlChars.CrLf & _
            "  五项同时留空的空行用于分组，路径、断线、矿界、多边形均按组生成。" & ControlChars.CrLf & _
            "二、坐标格式" & ControlChars.CrLf & _
            "  度分秒 39°54′30″、带度号 39.9083°、整数度 39、十进制度 39.9083、" & ControlChars.CrLf & _
            "  39:54:30N（N/S/E/W，S和W为负值）。" & ControlChars.CrLf & _
            "  探矿权格式 DDD.MMSS（如 116.2530 即 116°25′30″）：全部坐标都符合时，" & ControlChars.CrLf & _
            "  系统会询问是否为探矿权格式，选择是即按度分秒转换。" & ControlChars.CrLf & _
            "三、数据处理" & ControlChars.CrLf & _
            "  打开数据：读取.xls（第一个工作表）、.kml或.gpx文件到表格中；" & ControlChars.CrLf & _
            "  另存数据：将表格保存为CSV文件；清空页面：清空表格。" & ControlChars.CrLf & _
            "四、坐标投影（保存为KML或GPX文件）" & ControlChars.CrLf & _
            "  投影地标：每个点一个地标；投影路径：每组连成一条线；" & ControlChars.CrLf & _
            "  投影断线：相邻两点各成一条线段；投影矿界：每组首尾相连；" & ControlChars.CrLf & _
            "  投影多边形：每组一个多边形（仅KML）；投影点线面：点、线、面写入同一个KML文件（仅KML）。" & ControlChars.CrLf & _
            "五、系统设置" & ControlChars.CrLf & _
            "  投影设置：设置点图标、标签、线和面的颜色与大小以及高度模式，保存在Setting.xml中。"
        '
        'FormHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(745, 258)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Name = "FormHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "使用帮助"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
End Class
