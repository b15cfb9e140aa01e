' Calls a remote SOAP service, over HTTP, that looks up, lists and changes the pharmacy tied to an
' order. Each remote operation comes in a blocking form and a Begin/End pair for asynchronous use.
' Each form hands the operation name and an argument array to the base SoapHttpClientProtocol and
' reads the first element of the returned object array as the result. A Begin call must later be
' paired with its matching End call on the same instance to collect the result.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ChangePharmacy
    
    ''' <summary>
    ''' The binding name and namespace given here must match those of the remote service, because
    ''' the SOAP messages are built from them.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ChangePharmacySoap", [Namespace]:="http://tempuri.org/OnlinePharmacy/ChangePharmacy"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ChangePharmacy
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The endpoint is read from Settings.DataTarget once, at construction; a later change
            ' to that setting does not affect an existing instance unless Url is reassigned.
            Me.Url = Settings.DataTarget
        End Sub
        
        ''' <summary>
        ''' With Literal use and Wrapped style, the request element is named after the operation and
        ''' holds the parameters, so the operation name, action and namespaces must match the
        ''' service exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/ChangePharmacy/GetPharmacyID", RequestNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPharmacyID(ByVal nOrderID As Integer) As Integer
            ' Invoke serializes the array elements in order as the request parameters and returns
            ' the response values as an object array.
            Dim results() As Object = Me.Invoke("GetPharmacyID", New Object() {nOrderID})
            ' The first response element holds the operation's return value, which is cast back to
            ' Integer.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetPharmacyID(ByVal nOrderID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once; the callback, if given, runs when the call completes, and
            ' EndGetPharmacyID must then be called with the returned IAsyncResult.
            Return Me.BeginInvoke("GetPharmacyID", New Object() {nOrderID}, callback, asyncState)
        End Function
        
        Public Function EndGetPharmacyID(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits for the call to finish if it has not yet done so, and surfaces any
            ' failure from the call here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/ChangePharmacy/GetPharmacyList", RequestNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPharmacyList() As System.Data.DataSet
            ' New Object(-1) {} has an upper bound of -1, which gives a zero-length array because
            ' the operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetPharmacyList", New Object(-1) {})
            ' The DataSet is rebuilt from the response, and its tables are whatever the service
            ' returns.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetPharmacyList(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPharmacyList", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetPharmacyList(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnlinePharmacy/ChangePharmacy/ChangeToNewPharmacy", RequestNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", ResponseNamespace:="http://tempuri.org/OnlinePharmacy/ChangePharmacy", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeToNewPharmacy(ByVal nOrderID As Integer, ByVal nPharmacyID As Integer) As Integer
            ' The argument order, order ID then pharmacy ID, must match the service's parameter
            ' order.
            Dim results() As Object = Me.Invoke("ChangeToNewPharmacy", New Object() {nOrderID, nPharmacyID})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginChangeToNewPharmacy(ByVal nOrderID As Integer, ByVal nPharmacyID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Has the same pairing rule as the other Begin methods: complete it with
            ' EndChangeToNewPharmacy.
            Return Me.BeginInvoke("ChangeToNewPharmacy", New Object() {nOrderID, nPharmacyID}, callback, asyncState)
        End Function
        
        Public Function EndChangeToNewPharmacy(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
    End Class
End Namespace
