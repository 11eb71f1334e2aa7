'程序入口：检查注册，再打开 EXCEL
Module Start
    Sub Main()
        RegInfoInit()
        ' Quits only when registration is required, missing and the trial has ended; otherwise
        ' Excel starts.
        If SoftReg_OnLine.s_NeedReg And Not SoftReg_OnLine.s_isReg And Not SoftReg_OnLine.s_isInProbation Then
            MSGTT("软件未注册，试用期已过，程序将退出。" & vbCrLf & SoftReg_OnLine.s_RegInfo)
            Return
        End If
        CreateNewExcelAPP()
    End Sub
End Module
