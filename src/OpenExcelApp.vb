' Starts a new hidden Excel instance through COM interop. If creation yields Nothing, it shows a
' message and an ExcelError form and returns Nothing, so callers must check the result.
Imports System.Management
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel

Module OpenExcelApp

    '创建一个新的EXCEL应用程序
    Public Function CreateNewExcelAPP() As Excel.Application
        On Error Resume Next
        Dim excelApp As Excel.Application = New Excel.ApplicationClass
        If (excelApp Is Nothing) Then
            Comm.MSGTT("请确认是否安装EXCEL软件。" & vbCrLf & Err.Description, MsgBoxStyle.OkOnly, "提示")
            Dim exError As New ExcelError()
            exError.Show()
            Return Nothing
        End If
        excelApp.Visible = False
        Return excelApp
    End Function


End Module
