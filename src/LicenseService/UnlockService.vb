' Checks a license against a remote SOAP licensing service at a fixed address. The call can be
' made either as blocking checkLicense or as the BegincheckLicense/EndcheckLicense pair. Both
' forms pass the license, password and application number, and the result is returned as a Date.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenseService
    
    <System.Web.Services.WebServiceBindingAttribute(Name:="UnlockServiceSoap", [Namespace]:="http://tempuri.org/swlicensing/UnlockService"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UnlockService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The endpoint is fixed at construction, but it can be overridden by assigning Url
            ' before a call.
            Me.Url = "http://www.licensing.example/swlicensing/services/unlockservice.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/swlicensing/UnlockService/checkLicense", RequestNamespace:="http://tempuri.org/swlicensing/UnlockService", ResponseNamespace:="http://tempuri.org/swlicensing/UnlockService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer) As Date
            ' The three values are sent in this order as the request parameters, including the
            ' password, which is passed exactly as given.
            Dim results() As Object = Me.Invoke("checkLicense", New Object() {License, Password, Application})
            ' The first response element is cast to Date, so the service's reply must deserialize
            ' to a date value.
            Return CType(results(0),Date)
        End Function
        
        Public Function BegincheckLicense(ByVal License As String, ByVal Password As String, ByVal Application As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns without waiting; the result is collected by passing the returned
            ' IAsyncResult to EndcheckLicense.
            Return Me.BeginInvoke("checkLicense", New Object() {License, Password, Application}, callback, asyncState)
        End Function
        
        Public Function EndcheckLicense(ByVal asyncResult As System.IAsyncResult) As Date
            ' EndInvoke blocks until the call finishes and raises any failure from the call at
            ' this point.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
    End Class
End Namespace
