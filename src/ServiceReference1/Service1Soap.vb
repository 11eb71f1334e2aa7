' Declares the client-side WCF contract for a SOAP service, where each function maps to one
' operation whose Action URI joins the contract namespace and the operation name. Requests and
' replies go through XmlSerializer. Every operation returns its result as a String. A channel or
' proxy built on this interface finds its endpoint through the ConfigurationName.
Option Strict On
Option Explicit On


Namespace ServiceReference1
    
    ''' <summary>
    ''' ConfigurationName must match the contract attribute of an endpoint in the client config, or
    ''' channel creation cannot locate binding and address.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://softreg.example/", ConfigurationName:="ServiceReference1.Service1Soap")>  _
    Public Interface Service1Soap
        
        ''' <summary>
        ''' ReplyAction "*" makes the client accept a reply carrying any action header, and
        ''' SupportFaults lets SOAP faults surface as fault exceptions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/HelloWorld", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function HelloWorld() As String
        
        ''' <summary>
        ''' Parameter names become the request element names, so renaming them changes the message
        ''' sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/SoftReg", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SoftReg(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String, ByVal cpuid As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/SoftUnReg", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SoftUnReg(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/SoftAddUser", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SoftAddUser(ByVal pwd As String, ByVal AppName As String, ByVal userName As String, ByVal sn As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/SoftGenUser", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SoftGenUser(ByVal AppName As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/SoftShowUser", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SoftShowUser(ByVal pwd As String, ByVal cnt As Integer) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://softreg.example/doAdmin_ChUpdateTime_BeforeOneMonth", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function doAdmin_ChUpdateTime_BeforeOneMonth(ByVal pwd As String, ByVal AppName As String, ByVal userName As String) As String
    End Interface
    
End Namespace
