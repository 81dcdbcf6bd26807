Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.cytetro.www
    
    ''' <summary>
    ''' Queries a remote SOAP web service, by program name, for four strings: a build number,
    ''' release notes, an update location and an update size. Each operation has a blocking method
    ''' plus a Begin/End pair for the asynchronous pattern. All of them go through the inherited
    ''' Invoke, BeginInvoke and EndInvoke, which wrap the single Program argument in a
    ''' document/literal request and read the reply back. The only state is the inherited Url and
    ''' connection settings, which the constructor sets and every call on the instance shares.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpdateInfoSoap", [Namespace]:="http://tempuri.org/AutoUpdate/UpdateInfo")>  _
    Public Class UpdateInfo
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Every operation below is posted to this address, so reassigning Url after
            ' construction redirects all four at once.
            Me.Url = "https://www.cytetro.com/AutoUpdate/UpdateInfo.asmx"
        End Sub
        
        ''' <summary>
        ''' The action and the two namespaces must match what the service declares, or the server
        ''' rejects the request or the reply fails to deserialize; Wrapped style puts Program inside
        ''' an element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AutoUpdate/UpdateInfo/BuildNo", RequestNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", ResponseNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BuildNo(ByVal Program As String) As String
            ' Invoke blocks until the reply arrives and throws on a SOAP fault or transport error;
            ' its string argument must equal this method's name, because that is how it finds the
            ' attribute above.
            Dim results() As Object = Me.Invoke("BuildNo", New Object() {Program})
            ' The array holds the return value first, followed by any out parameters; with none
            ' declared, only index 0 is read, and an absent value comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns at once; callback runs when the reply arrives, and asyncState comes back on the
        ''' IAsyncResult so the caller can tell requests apart.
        ''' </summary>
        Public Function BeginBuildNo(ByVal Program As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("BuildNo", New Object() {Program}, callback, asyncState)
        End Function
        
        Public Function EndBuildNo(ByVal asyncResult As System.IAsyncResult) As String
            ' Pass the IAsyncResult from BeginBuildNo; EndInvoke waits if the call is still
            ' running and rethrows any fault raised during it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This follows the same binding rules as BuildNo, with only the action and operation name
        ''' changed, so renaming the method without its Invoke string breaks the lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AutoUpdate/UpdateInfo/ReleaseNotes", RequestNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", ResponseNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReleaseNotes(ByVal Program As String) As String
            Dim results() As Object = Me.Invoke("ReleaseNotes", New Object() {Program})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginReleaseNotes(ByVal Program As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReleaseNotes", New Object() {Program}, callback, asyncState)
        End Function
        
        Public Function EndReleaseNotes(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AutoUpdate/UpdateInfo/UpdateURL", RequestNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", ResponseNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateURL(ByVal Program As String) As String
            Dim results() As Object = Me.Invoke("UpdateURL", New Object() {Program})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginUpdateURL(ByVal Program As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateURL", New Object() {Program}, callback, asyncState)
        End Function
        
        Public Function EndUpdateURL(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AutoUpdate/UpdateInfo/UpdateSize", RequestNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", ResponseNamespace:="http://tempuri.org/AutoUpdate/UpdateInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSize(ByVal Program As String) As String
            ' The location arrives as plain text, and nothing here checks that it is a well-formed
            ' address.
            Dim results() As Object = Me.Invoke("UpdateSize", New Object() {Program})
            ' The size is returned as a String, not a number, so any arithmetic needs the caller
            ' to convert it and handle text that does not parse.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginUpdateSize(ByVal Program As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateSize", New Object() {Program}, callback, asyncState)
        End Function
        
        Public Function EndUpdateSize(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace
