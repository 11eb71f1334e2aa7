Imports System.Management

'联网注册检查
Public Class SoftReg_OnLine
    ''' <summary>
    ''' Main reads these shared flags after RegInfoInit has filled them, and quits only when
    ''' s_NeedReg is true and both s_isReg and s_isInProbation are false; RegTests reads s_RegInfo
    ''' for the reason.
    ''' </summary>
    Public Shared s_NeedReg As Boolean
    Public Shared s_isReg As Boolean
    Public Shared s_isInProbation As Boolean
    Public Shared s_RegInfo As String = ""

    Private m_AppName As String

    Public Sub New(appName As String, version As String)
        m_AppName = appName
    End Sub

    '向注册服务查询本机保存的注册信息，服务回答 OK 才算注册；regInfo 为服务的回答或连不上的原因
    Public Function isReg_Deep(ByRef regInfo As String) As Boolean
        Dim client As ServiceReference1.Service1SoapClient = Nothing
        Try
            Dim pwd As String = ""
            ' The password is decoded with a MyEncode keyed on the application name, and its
            ' result is ignored, so the query goes out with whatever pwd then holds.
            Call New MyEncode(m_AppName).Decode(RegisterHelper.getRegistry("Pwd"), pwd)
            client = New ServiceReference1.Service1SoapClient()
            ' The service gets the password, application name, stored user name and serial, and
            ' this machine's CPU id.
            regInfo = client.SoftReg(pwd, m_AppName, RegisterHelper.getRegistry("UserName"), RegisterHelper.getRegistry("SN"), GetCpuId())
            client.Close()
            Return regInfo = "OK"
        Catch ex As Exception
            ' Abort is used instead of Close after a failure, since Close on a faulted WCF channel
            ' can itself throw.
            If client IsNot Nothing Then client.Abort()
            ' The innermost cause is kept, so with no server listening the text carries the socket
            ' error that RegTests checks for "refused".
            regInfo = "注册服务查询失败：" & ex.GetBaseException().Message
            Return False
        End Try
    End Function

    '试用期内
    Public Function isInProbation() As Boolean
        Return Not RegCheckHelper.isOverTime()
    End Function

    '读不到 CPU 编号时为空
    Private Function GetCpuId() As String
        Try
            For Each mo As ManagementObject In New ManagementObjectSearcher("select ProcessorId from Win32_Processor").Get()
                ' Only the first processor's id is returned.
                Return mo("ProcessorId").ToString()
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
End Class
