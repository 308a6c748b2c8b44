' Defines a SOAP client proxy for the sales server web service, built on SoapHttpClientProtocol,
' which serializes arguments into document/literal wrapped messages and posts them over HTTP to
' Url. Each remote operation has a synchronous method plus a Begin/End pair: Begin starts the
' request and returns an IAsyncResult, and the matching End method takes that result to collect
' the outputs. Every method hands its arguments to Invoke or BeginInvoke as an Object array in
' declared order. It then unpacks the returned Object array, where index 0 is the return value and
' index 1 the ByRef ReturnData. Overloads of GetVersion and Execute are told apart by distinct
' message names, which the strings passed to Invoke must match.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WSVistaSalesSrvr
    
    ''' <summary>
    ''' Ties the class to the named SOAP binding in the service namespace that every method
    ''' attribute below also uses.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WSVistaSalesSrvrSoap", [Namespace]:="http://salesserver.example/webservices/wsvistasalessrvr")>  _
    Public Class WSVistaSalesSrvr
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts with a local default address; VSSSOAPProvider.InitSettings sets Url afterwards to
        ''' reach the real server.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://localhost/WSVistaSalesSrvr/WSVistaSalesSrvr.asmx"
        End Sub
        
        ''' <summary>
        ''' Sends the GetVersionEx action with the server name and reads the string from the
        ''' GetVersionExResult element, so the .NET name GetVersion differs from the operation on
        ''' the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/GetVersionEx", RequestElementName:="GetVersionEx", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseElementName:="GetVersionExResponse", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersion(ByVal ServerName As String) As <System.Xml.Serialization.XmlElementAttribute("GetVersionExResult")> String
            ' Invoke blocks until the response arrives or Timeout elapses; with no ByRef
            ' parameters only results(0), the return value, is present.
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {ServerName})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the same request without waiting; callback, if given, runs when the response is
        ''' ready, and asyncState travels in the returned IAsyncResult for EndGetVersion.
        ''' </summary>
        Public Function BeginGetVersion(ByVal ServerName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersion", New Object() {ServerName}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for the call if it is still running, rethrows any failure it raised, then casts
        ''' the first output as GetVersion does.
        ''' </summary>
        Public Function EndGetVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The parameterless overload uses the GetVersion action under message name GetVersion1,
        ''' which is what lets two GetVersion overloads coexist.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/GetVersion", RequestElementName:="GetVersion", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseElementName:="GetVersionResponse", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.WebMethodAttribute(MessageName:="GetVersion1")>  _
        Public Function GetVersion() As <System.Xml.Serialization.XmlElementAttribute("GetVersionResult")> String
            ' The string must be GetVersion1, not GetVersion, or the ServerName overload's
            ' metadata would be used. New Object(-1) {} is an empty array for zero arguments.
            Dim results() As Object = Me.Invoke("GetVersion1", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Asynchronous form of the parameterless call, finished by EndGetVersion1.
        ''' </summary>
        Public Function BeginGetVersion1(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersion1", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetVersion1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Operation Execute sends every argument, ReturnData included, as wrapped elements in
        ''' declared order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/Execute", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Execute(ByVal ClientID As String, ByVal TransIdTemp As String, ByVal CmdName As String, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, ByVal Param6 As String, ByRef ReturnData As String) As Short
            ' ReturnData's current value is sent too, because a ByRef parameter is an in/out
            ' element of the message.
            Dim results() As Object = Me.Invoke("Execute", New Object() {ClientID, TransIdTemp, CmdName, Param1, Param2, Param3, Param4, Param5, Param6, ReturnData})
            ' Outputs come back as return value first, then ByRef parameters in order. So
            ' results(1) is the new ReturnData and results(0) the Short status.
            ReturnData = CType(results(1),String)
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Here ReturnData is ByVal and only supplies the outgoing value; the reply's ReturnData
        ''' arrives through EndExecute.
        ''' </summary>
        Public Function BeginExecute(ByVal ClientID As String, ByVal TransIdTemp As String, ByVal CmdName As String, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, ByVal Param6 As String, ByVal ReturnData As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Execute", New Object() {ClientID, TransIdTemp, CmdName, Param1, Param2, Param3, Param4, Param5, Param6, ReturnData}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Takes the IAsyncResult from BeginExecute, waits for completion, then unpacks outputs
        ''' exactly like the synchronous Execute.
        ''' </summary>
        Public Function EndExecute(ByVal asyncResult As System.IAsyncResult, ByRef ReturnData As String) As Short
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ReturnData = CType(results(1),String)
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Overload with a leading ServerName, sent as the ExecuteEx action under message name
        ''' Execute1; its Short result is read from ExecuteExResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/ExecuteEx", RequestElementName:="ExecuteEx", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseElementName:="ExecuteExResponse", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.WebMethodAttribute(MessageName:="Execute1")>  _
        Public Function Execute(ByVal ServerName As String, ByVal ClientID As String, ByVal TransIdTemp As String, ByVal CmdName As String, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, ByVal Param6 As String, ByRef ReturnData As String) As <System.Xml.Serialization.XmlElementAttribute("ExecuteExResult")> Short
            ' Array positions must follow the parameter list, with ServerName first and ReturnData
            ' last, or values land in the wrong elements.
            Dim results() As Object = Me.Invoke("Execute1", New Object() {ServerName, ClientID, TransIdTemp, CmdName, Param1, Param2, Param3, Param4, Param5, Param6, ReturnData})
            ReturnData = CType(results(1),String)
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Begin/End pair for ExecuteEx; EndExecute1 yields both the status and the returned
        ''' ReturnData.
        ''' </summary>
        Public Function BeginExecute1(ByVal ServerName As String, ByVal ClientID As String, ByVal TransIdTemp As String, ByVal CmdName As String, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, ByVal Param6 As String, ByVal ReturnData As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Execute1", New Object() {ServerName, ClientID, TransIdTemp, CmdName, Param1, Param2, Param3, Param4, Param5, Param6, ReturnData}, callback, asyncState)
        End Function
        
        Public Function EndExecute1(ByVal asyncResult As System.IAsyncResult, ByRef ReturnData As String) As Short
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ReturnData = CType(results(1),String)
            Return CType(results(0),Short)
        End Function
        
        ''' <summary>
        ''' Object-based overload sent as ExecuteXML under message name Execute2. VSSRequest is
        ''' written as an element in the VSSMessage.xsd namespace, and the reply is read from a
        ''' VSSResponse element in that namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/ExecuteXML", RequestElementName:="ExecuteXML", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseElementName:="ExecuteXMLResponse", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.WebMethodAttribute(MessageName:="Execute2")>  _
        Public Function Execute(<System.Xml.Serialization.XmlElementAttribute(Namespace:="http://salesserver.example/webservices/wsvistasalessrvr/VSSMessage.xsd")> ByVal VSSRequest As visVSSDataContract.VSSRequest) As <System.Xml.Serialization.XmlElementAttribute("VSSResponse", Namespace:="http://salesserver.example/webservices/wsvistasalessrvr/VSSMessage.xsd")> visVSSDataContract.VSSResponse
            ' The whole request object is the single argument, turned into the message body by
            ' XmlSerializer.
            Dim results() As Object = Me.Invoke("Execute2", New Object() {VSSRequest})
            Return CType(results(0),visVSSDataContract.VSSResponse)
        End Function
        
        Public Function BeginExecute2(ByVal VSSRequest As visVSSDataContract.VSSRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Execute2", New Object() {VSSRequest}, callback, asyncState)
        End Function
        
        Public Function EndExecute2(ByVal asyncResult As System.IAsyncResult) As visVSSDataContract.VSSResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),visVSSDataContract.VSSResponse)
        End Function
        
        ''' <summary>
        ''' Sends all requests in one round trip as the ExecuteBatch operation and returns the
        ''' server's array of responses.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://salesserver.example/webservices/wsvistasalessrvr/ExecuteBatch", RequestNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", ResponseNamespace:="http://salesserver.example/webservices/wsvistasalessrvr", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteBatch(ByVal Requests() As visVSSDataContract.VSSRequest) As visVSSDataContract.VSSResponse()
            Dim results() As Object = Me.Invoke("ExecuteBatch", New Object() {Requests})
            ' results(0) holds the response array as one object; its length and order come from
            ' the server's reply.
            Return CType(results(0),visVSSDataContract.VSSResponse())
        End Function
        
        ''' <summary>
        ''' Asynchronous batch call; EndExecuteBatch returns the response array once it completes.
        ''' </summary>
        Public Function BeginExecuteBatch(ByVal Requests() As visVSSDataContract.VSSRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ExecuteBatch", New Object() {Requests}, callback, asyncState)
        End Function
        
        Public Function EndExecuteBatch(ByVal asyncResult As System.IAsyncResult) As visVSSDataContract.VSSResponse()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),visVSSDataContract.VSSResponse())
        End Function
    End Class
    
End Namespace
