' Wraps a SOAP-over-HTTP web service so that its two operations can be called like local methods.
' Each operation has a blocking form, plus a Begin/End pair in which the Begin call sends the
' request and the matching End call, given the returned IAsyncResult, yields the reply. Every call
' goes to the Url set in the constructor.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

<System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="UpdateSoap",Namespace:="http://www.updateservice.example/")>  _
Public Class Update
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' This is the default endpoint; a caller can assign a different Url before any call.
        Me.Url = "http://www.updateservice.example/clsUpdService.asmx"
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.updateservice.example/GetVersion", RequestNamespace:="http://www.updateservice.example/", ResponseNamespace:="http://www.updateservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetVersion(ByVal CN As String, ByVal FN As String, ByVal Version As String, ByRef ErrorMessage As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
        ' ErrorMessage is sent as an in/out value, and Invoke returns the return value first and
        ' then the ByRef values in order. So results(0) is the decoded base64 bytes and results(1)
        ' is the message from the server.
        Dim results() As Object = Me.Invoke("GetVersion", New Object() {CN, FN, Version, ErrorMessage})
        ErrorMessage = CType(results(1),String)
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    Public Function BeginGetVersion(ByVal CN As String, ByVal FN As String, ByVal Version As String, ByVal ErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' ErrorMessage is ByVal here, so the server's reply message reaches the caller only
        ' through EndGetVersion.
        Return Me.BeginInvoke("GetVersion", New Object() {CN, FN, Version, ErrorMessage}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetVersion(ByVal asyncResult As System.IAsyncResult, ByRef ErrorMessage As String) As Byte()
        ' Pass the IAsyncResult from BeginGetVersion. The reply array has the same order as in
        ' GetVersion.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        ErrorMessage = CType(results(1),String)
        Return CType(results(0),Byte())
    End Function
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.updateservice.example/UpdateList", RequestNamespace:="http://www.updateservice.example/", ResponseNamespace:="http://www.updateservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateList(ByVal CN As String, ByVal Language As String, ByVal Version As String) As String
        ' UpdateList has no ByRef parameters, so the reply holds only its return value.
        Dim results() As Object = Me.Invoke("UpdateList", New Object() {CN, Language, Version})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginUpdateList(ByVal CN As String, ByVal Language As String, ByVal Version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("UpdateList", New Object() {CN, Language, Version}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndUpdateList(ByVal asyncResult As System.IAsyncResult) As String
        ' Pass the IAsyncResult from BeginUpdateList, not one from BeginGetVersion.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class
