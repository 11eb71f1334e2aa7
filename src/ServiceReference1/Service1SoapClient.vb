' Turns each method call into a remote SOAP request through the channel that the WCF ClientBase
' supplies, and returns the server's string reply unchanged. The constructors only choose how the
' endpoint is found: by configuration name, optionally overriding its address, or from an explicit
' binding and address. The class holds no state of its own beyond what ClientBase keeps.
Namespace ServiceReference1

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Service1SoapClient
        Inherits System.ServiceModel.ClientBase(Of Summary.ServiceReference1.Service1Soap)
        Implements Summary.ServiceReference1.Service1Soap

        ''' <summary>
        ''' Uses the default endpoint configured for the Service1Soap contract; ClientBase throws if
        ''' that configuration cannot be resolved.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The string address is turned into an EndpointAddress by ClientBase and replaces the
        ''' configured address, while the named configuration still supplies the binding.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Needs no configuration file, because the binding and address are both given in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function HelloWorld() As String Implements Summary.ServiceReference1.Service1Soap.HelloWorld
            ' Each operation blocks until the server replies; transport errors and SOAP faults
            ' reach the caller as exceptions, not as return strings.
            Return MyBase.Channel.HelloWorld
        End Function

        Public Function SoftReg(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String, ByVal cpuid As String) As String Implements Summary.ServiceReference1.Service1Soap.SoftReg
            Return MyBase.Channel.SoftReg(pwd, AppName, userName, sn, cpuid)
        End Function

        Public Function SoftUnReg(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String) As String Implements Summary.ServiceReference1.Service1Soap.SoftUnReg
            Return MyBase.Channel.SoftUnReg(pwd, AppName, userName, sn)
        End Function

        Public Function SoftAddUser(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String) As String Implements Summary.ServiceReference1.Service1Soap.SoftAddUser
            Return MyBase.Channel.SoftAddUser(pwd, AppName, userName, sn)
        End Function

        Public Function SoftGenUser(ByVal AppName As String) As String Implements Summary.ServiceReference1.Service1Soap.SoftGenUser
            Return MyBase.Channel.SoftGenUser(AppName)
        End Function

        ''' <summary>
        ''' cnt is passed through without any range check.
        ''' </summary>
        Public Function SoftShowUser(ByVal pwd As String, ByVal cnt As Integer) As String Implements Summary.ServiceReference1.Service1Soap.SoftShowUser
            Return MyBase.Channel.SoftShowUser(pwd, cnt)
        End Function

        Public Function doAdmin_ChUpdateTime_BeforeOneMonth(ByVal pwd As String, ByVal AppName As String, ByVal userName As String) As String Implements Summary.ServiceReference1.Service1Soap.doAdmin_ChUpdateTime_BeforeOneMonth
            Return MyBase.Channel.doAdmin_ChUpdateTime_BeforeOneMonth(pwd, AppName, userName)
        End Function
    End Class
End Namespace
