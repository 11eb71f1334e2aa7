'全局变量
Module GLB
    ''' <summary>
    ''' A public field, not a constant, so any code may change it.
    ''' </summary>
    Public G_APP_Version As String = "1.0.0"
End Module
