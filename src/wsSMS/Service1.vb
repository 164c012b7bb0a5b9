' Calls a remote SOAP web service over HTTP for the rest of the program, exposing each server
' operation as a blocking method plus a Begin/End pair for asynchronous use. Every method packs
' its arguments into an Object array and hands it to the inherited Invoke or BeginInvoke, which
' serialize the arguments into a document/literal wrapped request posted to Url, then cast the
' first element of the returned array to the operation's result type. The only state shared
' between calls is what the base class holds, chiefly Url, which the constructor sets and callers
' may change before any call. Each Begin call must be matched by the End method of the same
' operation, passing the IAsyncResult that Begin returned.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsSMS
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these methods rather than into them, so
    ''' stepping into a call here needs that attribute removed. The binding namespace is repeated in
    ''' every method attribute below, so changing it means changing each one.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/StockManagementSystem")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each instance starts with a fixed host. Assigning Url afterwards redirects later calls,
        ''' because Invoke and BeginInvoke read Url when each request is made.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://203.0.113.29/smsservice/Service1.asmx"
        End Sub
        
        ''' <summary>
        ''' The server dispatches on the SOAP action string and the request and response namespaces,
        ''' so they must match its operation exactly. Wrapped style places the parameters inside one
        ''' element named after the operation, and Literal means XmlSerializer writes them without
        ''' SOAP encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/About", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function About() As String
            ' New Object(-1) {} is an empty array, so the request carries no arguments. Invoke
            ' blocks until the HTTP response arrives. When the server returns a fault or the
            ' request fails, Invoke throws instead of returning, so the line below is never
            ' reached.
            Dim results() As Object = Me.Invoke("About", New Object(-1) {})
            ' The operation's return value is the first element of the array. If that element is
            ' Nothing, CType to String also gives Nothing, so the caller gets Nothing rather than
            ' an exception.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. If callback is given, it runs when the
        ''' response is ready, and asyncState travels on the returned IAsyncResult so the callback
        ''' can tell calls apart.
        ''' </summary>
        Public Function BeginAbout(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("About", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult returned by BeginAbout. EndInvoke waits if the call is
        ''' still running, and any fault from the request is thrown here rather than from
        ''' BeginAbout.
        ''' </summary>
        Public Function EndAbout(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadOperators", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadOperators() As System.Data.DataSet
            ' The DataSet is built on the client from the XML in the response, so changes the
            ' caller makes to it affect only this local copy.
            Dim results() As Object = Me.Invoke("DownloadOperators", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Follows the same asynchronous pattern as BeginAbout. The DataSet is available only from
        ''' EndDownloadOperators.
        ''' </summary>
        Public Function BeginDownloadOperators(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadOperators", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadOperators(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Like the other downloads that take no arguments, this sends an empty argument array. The
        ''' tables and columns of the returned DataSet are defined by the server, not by this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadLocations", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadLocations() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadLocations", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadLocations(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadLocations", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadLocations(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Same shape as DownloadLocations: no arguments and a DataSet result cast from the first
        ''' array element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadProductTypes", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadProductTypes() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadProductTypes", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadProductTypes(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadProductTypes", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadProductTypes(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadRegions", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadRegions() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadRegions", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadRegions(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadRegions", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadRegions(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Follows the same synchronous, Begin and End pattern as the other no-argument downloads.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadProblemCodes", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadProblemCodes() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadProblemCodes", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadProblemCodes(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadProblemCodes", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadProblemCodes(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadResolutionCodes", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadResolutionCodes() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadResolutionCodes", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadResolutionCodes(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadResolutionCodes", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadResolutionCodes(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Because this is a Sub, the response has no return value and the result array from Invoke
        ''' is discarded. The call still blocks until the server replies and still throws on a
        ''' fault, so returning without an exception is the only sign that the send succeeded.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/ReceiveTimeSheet", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ReceiveTimeSheet(ByVal ds As System.Data.DataSet)
            Me.Invoke("ReceiveTimeSheet", New Object() {ds})
        End Sub
        
        ''' <summary>
        ''' Even though the operation returns nothing, EndReceiveTimeSheet must still be called,
        ''' because that is where a failed send surfaces as an exception.
        ''' </summary>
        Public Function BeginReceiveTimeSheet(ByVal ds As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReceiveTimeSheet", New Object() {ds}, callback, asyncState)
        End Function
        
        Public Sub EndReceiveTimeSheet(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Unlike ReceiveTimeSheet, this operation returns an Integer. The server decides what the
        ''' number means, and this method passes it through unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/ReceiveDataset", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReceiveDataset(ByVal ds As System.Data.DataSet) As Integer
            Dim results() As Object = Me.Invoke("ReceiveDataset", New Object() {ds})
            ' If the first element were Nothing, CType to Integer would give 0, which the caller
            ' could not tell apart from a real zero returned by the server.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginReceiveDataset(ByVal ds As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReceiveDataset", New Object() {ds}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pairs with BeginReceiveDataset and applies the same Integer cast as the synchronous
        ''' form.
        ''' </summary>
        Public Function EndReceiveDataset(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' With Wrapped style, each parameter name becomes the XML element name in the request.
        ''' Renaming lngLocationID, or any other parameter below, therefore changes what the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadInventory", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadInventory(ByVal lngLocationID As Long) As System.Data.DataSet
            ' The Long is boxed into the argument array and written in the request as an XML long.
            Dim results() As Object = Me.Invoke("DownloadInventory", New Object() {lngLocationID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadInventory(ByVal lngLocationID As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadInventory", New Object() {lngLocationID}, callback, asyncState)
        End Function
        
        Public Function EndDownloadInventory(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadJobs", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadJobs(ByVal intRegion As String) As System.Data.DataSet
            ' intRegion is declared String here, so it is written as an XML string. ReceiveJob
            ' declares a parameter with the same name as Integer, and each operation sends the
            ' value in the type its own signature declares.
            Dim results() As Object = Me.Invoke("DownloadJobs", New Object() {intRegion})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadJobs(ByVal intRegion As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadJobs", New Object() {intRegion}, callback, asyncState)
        End Function
        
        Public Function EndDownloadJobs(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Sends a DataSet together with a region number and receives a DataSet back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/ReceiveJob", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReceiveJob(ByVal ds As System.Data.DataSet, ByVal intRegion As Integer) As System.Data.DataSet
            ' The argument array lists ds first and intRegion second, matching the parameter order
            ' the operation is serialized with.
            Dim results() As Object = Me.Invoke("ReceiveJob", New Object() {ds, intRegion})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Must list the same arguments in the same order as ReceiveJob, or the request no longer
        ''' matches the operation.
        ''' </summary>
        Public Function BeginReceiveJob(ByVal ds As System.Data.DataSet, ByVal intRegion As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReceiveJob", New Object() {ds, intRegion}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The DataSet returned here comes from the server's response, not from the ds that was
        ''' passed to BeginReceiveJob.
        ''' </summary>
        Public Function EndReceiveJob(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Same pattern as the other no-argument downloads, returning a DataSet built from the
        ''' response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/DownloadMachineLocations", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadMachineLocations() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DownloadMachineLocations", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginDownloadMachineLocations(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DownloadMachineLocations", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndDownloadMachineLocations(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Like ReceiveTimeSheet, this sends one DataSet and expects no return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/ReceiveSecurityDataset", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ReceiveSecurityDataset(ByVal ds As System.Data.DataSet)
            ' The result array is ignored, but a fault from the server is still thrown from this
            ' call.
            Me.Invoke("ReceiveSecurityDataset", New Object() {ds})
        End Sub
        
        Public Function BeginReceiveSecurityDataset(ByVal ds As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReceiveSecurityDataset", New Object() {ds}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' As with EndReceiveTimeSheet, this is the only place a failed send is reported for the
        ''' asynchronous form.
        ''' </summary>
        Public Sub EndReceiveSecurityDataset(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a String, handled the same way as About.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/HelloWorld", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginHelloWorld(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("HelloWorld", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndHelloWorld(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns a Date read from the response rather than the local clock.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockManagementSystem/SynchDateTime", RequestNamespace:="http://tempuri.org/StockManagementSystem", ResponseNamespace:="http://tempuri.org/StockManagementSystem", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SynchDateTime() As Date
            Dim results() As Object = Me.Invoke("SynchDateTime", New Object(-1) {})
            ' Date is a value type, so CType on Nothing would give the default Date rather than
            ' Nothing.
            Return CType(results(0),Date)
        End Function
        
        Public Function BeginSynchDateTime(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SynchDateTime", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pairs with BeginSynchDateTime. The returned Date is the value deserialized from the
        ''' response, so any delay before this call does not change it.
        ''' </summary>
        Public Function EndSynchDateTime(ByVal asyncResult As System.IAsyncResult) As Date
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
    End Class
    
End Namespace
