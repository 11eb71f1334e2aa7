'拼接 Excel 引用和文件名时用到的特殊字符
Module strAppSpcCharPicker
    '引用中文件名、表名里要转义的单引号，也是带引号表名的结束符；GenNearlyFileName 用它隔开文件名和序号
    Public Const strAPPQuoteChar As String = "'"
    'Excel 在带引号的名字里把单引号写成两个
    Public Const strAPPEscapedQuote As String = "''"
    '超链接里连接工作簿路径和带引号的表名，如 C:\d\book.xlsx#'Sheet 1'
    Public Const strAPPLinkSheetStart As String = "#'"
    '文件扩展名的分隔符
    Public Const strAPPExtSeparator As String = "."
    'GenNearlyFileName 找不到空闲序号时用的时间格式
    Public Const strAPPTimeStampFormat As String = "yyyyMMddHHmmss"
End Module
