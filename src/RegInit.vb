''' <summary>
''' Sets the shared registration flags at startup: a launch with one fixed pair of arguments marks
''' registration as not needed and stops, while any other launch builds a registration object and
''' stores its registration and trial results.
''' </summary>
Module RegInit
    Public Sub RegInfoInit()
        On Error Resume Next
        '检查是否注册
        SoftReg_OnLine.s_NeedReg = True
        Dim str_args As String = System.Environment.CommandLine
        Dim args() As String
        args = System.Environment.GetCommandLineArgs()

        ' Index 0 holds the executable path, so a count of 3 means exactly two arguments were
        ' passed.
        If args.Count = 3 Then
            Dim str_Product, str_security As String
            str_Product = args(1)
            str_security = args(2)
            If str_Product = "WordTemplate" _
            And str_security = "yes please" Then
                SoftReg_OnLine.s_NeedReg = False
                SoftReg_OnLine.s_RegInfo = "RegInit,14"
            End If
        End If
        If Not SoftReg_OnLine.s_NeedReg Then
            Exit Sub
        End If
        Dim reg As New SoftReg_OnLine("SummaryTemplate", GLB.G_APP_Version)
        SoftReg_OnLine.s_isReg = reg.isReg_Deep(SoftReg_OnLine.s_RegInfo)
        SoftReg_OnLine.s_isInProbation = reg.isInProbation()
    End Sub
End Module
