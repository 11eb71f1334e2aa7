' Stand-in for the maker's licence server, which can't be had: answers every operation of
' ServiceReference1.Service1Soap with a SOAP reply that always refuses, never "OK".
' It listens on the localhost address of the client endpoint in src/App.config.
Imports System.Configuration
Imports System.Net
Imports System.ServiceModel.Configuration

Public Module SoftRegServer
    Public Const Refusal As String = "拒绝注册：许可证服务器替身不接受任何注册。"

    Sub Main()
        Console.WriteLine("SoftRegServer: " & Start().Prefixes.First())
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Start() As HttpListener
        Dim client = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(client.Endpoints(0).Address.GetLeftPart(UriPartial.Authority) & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, listener)
        Return listener
    End Function

    Private Sub Answer(ar As IAsyncResult)
        Dim listener = CType(ar.AsyncState, HttpListener)
        Dim ctx As HttpListenerContext
        Try
            ctx = listener.EndGetContext(ar)
        Catch ex As Exception
            Return '已停止
        End Try
        listener.BeginGetContext(AddressOf Answer, listener)
        Dim action = ctx.Request.Headers("SOAPAction").Trim(""""c)
        Dim op = action.Substring(action.LastIndexOf("/"c) + 1)
        Dim body = Text.Encoding.UTF8.GetBytes(
            "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<" & op & "Response xmlns=""http://softreg.example/""><" & op & "Result>" & Refusal & "</" & op & "Result></" & op & "Response></soap:Body></soap:Envelope>")
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub
End Module
