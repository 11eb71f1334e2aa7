'EXCEL 无法启动时显示的窗口
Public Class ExcelError
    Inherits Form

    Public Sub New()
        Text = "提示"
        Width = 360
        ' AutoSize lets the label widen to the whole message instead of clipping it.
        Controls.Add(New Label With {.Text = "无法启动EXCEL，请确认是否安装EXCEL软件。", .AutoSize = True, .Left = 20, .Top = 30})
    End Sub
End Class
