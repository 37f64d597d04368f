' Wraps a set of remote SOAP operations as a client proxy. Each operation has a blocking method
' that calls Invoke and unpacks the returned object array, plus a pair of Async overloads that
' call InvokeAsync and later raise a matching Completed event. The reply array always puts the
' operation's return value at index 0, with the ByRef parameters following in declaration order;
' the blocking methods copy these back to the caller. Each operation lazily caches one completion
' callback in a private field, which its Async overload hands to InvokeAsync and which forwards to
' its event. The constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share one flag: Windows credentials switched on automatically
' for a local endpoint are switched off again when the URL moves elsewhere, unless the caller set
' them deliberately.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.briverel.www
    
    ''' <summary>
    ''' The binding name and namespace tie this proxy to one SOAP binding of the service.
    ''' DebuggerStepThrough makes the debugger step over these members. DesignerCategory "code"
    ''' opens the class in code view rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for asynchronous GetDataPB calls. It stays Nothing until the first
        ''' GetDataPBAsync, which creates it once and reuses it for every later call on this
        ''' instance. Each OperationCompleted field below follows the same lazy pattern for its own
        ''' operation.
        ''' </summary>
        Private GetDataPBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataPBAdminOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataPBCommodityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMessagesForDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductNotUsedDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRecoFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoreSuggestionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataPBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataPBDebugOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataPBCommodityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEventsForDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCorrectionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommodityAssistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTrendDeciderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIDSPOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Marks the credentials choice as deliberate. The UseDefaultCredentials setter sets it,
        ''' and so does the constructor for a non-local endpoint; only the constructor clears it,
        ''' after turning credentials on for a local endpoint. The Url setter reads it to decide
        ''' whether it may undo that automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed Url setter below rather than the base property, so the
            ' local-endpoint check there runs. At this point the flag still holds its default
            ' False.
            Me.Url = My.MySettings.Default.IxneRen_com_briverel_www_Service
            ' A local endpoint is a localhost URL on port 1024 or above, as tested by
            ' IsLocalFileSystemWebService. For such an endpoint the proxy sends the current user's
            ' Windows credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the previous line. The shadowed UseDefaultCredentials setter has
                ' just set the flag to True; resetting it here marks the choice as automatic, so a
                ' later move to a non-local Url can turn credentials off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint, credentials stay at the base default and the flag is
                ' set. Url changes then never touch UseDefaultCredentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so every URL change, including the one made in the constructor,
        ''' passes through the credentials check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, credentials were
                ' turned on automatically, and the new URL is not local. For example, moving from
                ' localhost on port 8080 to a remote host clears UseDefaultCredentials, while
                ' moving between two localhost ports leaves it on. The check reads MyBase.Url
                ' before it is overwritten, so it must stay ahead of the assignment.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag is not marked explicit. Going
                    ' through the shadowed setter would freeze this automatic value for good.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so any assignment by a caller is recorded as deliberate, which
        ''' stops the Url setter from changing it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from the matching On...OperationCompleted callback when an asynchronous call
        ''' finishes, whether with results, an error or after cancellation. The other Completed
        ''' events work the same way for their operations. Handlers get outputs from the results
        ''' array, because the Async overloads take every parameter ByVal.
        ''' </summary>
        Public Event GetDataPBCompleted As GetDataPBCompletedEventHandler
        
        Public Event GetDataPBAdminCompleted As GetDataPBAdminCompletedEventHandler
        
        Public Event GetDataPBCommodityCompleted As GetDataPBCommodityCompletedEventHandler
        
        Public Event GetMessagesForDateCompleted As GetMessagesForDateCompletedEventHandler
        
        Public Event GetProductNotUsedDataCompleted As GetProductNotUsedDataCompletedEventHandler
        
        Public Event GetRecoFileCompleted As GetRecoFileCompletedEventHandler
        
        Public Event StoreSuggestionCompleted As StoreSuggestionCompletedEventHandler
        
        Public Event SaveDataPBCompleted As SaveDataPBCompletedEventHandler
        
        Public Event SaveDataPBDebugCompleted As SaveDataPBDebugCompletedEventHandler
        
        Public Event SaveDataPBCommodityCompleted As SaveDataPBCommodityCompletedEventHandler
        
        Public Event GetEventsForDateCompleted As GetEventsForDateCompletedEventHandler
        
        Public Event GetCorrectionsCompleted As GetCorrectionsCompletedEventHandler
        
        Public Event GetUserDetailsCompleted As GetUserDetailsCompletedEventHandler
        
        Public Event GetCommodityAssistCompleted As GetCommodityAssistCompletedEventHandler
        
        Public Event GetTrendDeciderCompleted As GetTrendDeciderCompletedEventHandler
        
        Public Event GetIDSPCompleted As GetIDSPCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped binding: the request is one element named after the operation
        ''' in the given namespace, and the action string is sent as the SOAPAction header. Both
        ''' must match the server's contract. The byte array return value travels as base64 text in
        ''' the XML and is decoded back into bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataPB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataPB(ByVal sDate As String, ByVal sTickFrom As String, ByRef sError As String, ByRef bNoData As Boolean, ByVal bGetFromTickTime As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke looks up this method's SOAP attributes by the name string, so the string must
            ' equal the method's own name. The array sends every parameter in declaration order,
            ' including the current values of the ByRef ones. If the server returns a SOAP fault,
            ' Invoke throws a SoapException, the lines below are skipped, and the caller's ByRef
            ' variables keep their old values.
            Dim results() As Object = Me.Invoke("GetDataPB", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime})
            ' results(0) is the returned bytes and the ByRef outputs follow: results(1) is sError
            ' and results(2) is bNoData. bGetFromTickTime and the two strings are input only, so
            ' they have no slot in the reply.
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts the call with no user state. The ByVal sError and bNoData values are only sent;
        ''' the server's values reach the caller through the results carried by GetDataPBCompleted.
        ''' </summary>
        Public Overloads Sub GetDataPBAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean)
            Me.GetDataPBAsync(sDate, sTickFrom, sError, bNoData, bGetFromTickTime, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels with the call and comes back in the event arguments, letting one
        ''' handler tell overlapping calls apart. It is also the value CancelAsync uses to pick the
        ''' call to cancel.
        ''' </summary>
        Public Overloads Sub GetDataPBAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean, ByVal userState As Object)
            ' Creates the delegate only once per instance, so repeated calls reuse the same
            ' callback object.
            If (Me.GetDataPBOperationCompleted Is Nothing) Then
                Me.GetDataPBOperationCompleted = AddressOf Me.OnGetDataPBOperationCompleted
            End If
            ' Returns at once. The base class performs the request and later invokes the cached
            ' callback with an InvokeCompletedEventArgs as its argument.
            Me.InvokeAsync("GetDataPB", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime}, Me.GetDataPBOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes, posted to the synchronization context captured
        ''' when the call started. For a call started on a UI thread, handlers therefore run on that
        ''' thread.
        ''' </summary>
        Private Sub OnGetDataPBOperationCompleted(ByVal arg As Object)
            ' GetDataPBCompletedEvent is the hidden backing field Visual Basic generates for the
            ' event. Testing it skips building event arguments when nobody has subscribed, in
            ' which case the results are dropped.
            If (Not (Me.GetDataPBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw results array together with the error, the cancel flag and the
                ' user state. The array keeps the same layout as in GetDataPB, with the bytes
                ' first.
                RaiseEvent GetDataPBCompleted(Me, New GetDataPBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and reply layout as GetDataPB; only the operation name and SOAP action
        ''' differ. Any difference in the returned bytes is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataPBAdmin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataPBAdmin(ByVal sDate As String, ByVal sTickFrom As String, ByRef sError As String, ByRef bNoData As Boolean, ByVal bGetFromTickTime As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Reply layout for this call: results(0) holds the bytes, results(1) the error text
            ' and results(2) the no-data flag. The ByRef parameters are overwritten only after
            ' Invoke returns without throwing.
            Dim results() As Object = Me.Invoke("GetDataPBAdmin", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetDataPBAdminAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean)
            Me.GetDataPBAdminAsync(sDate, sTickFrom, sError, bNoData, bGetFromTickTime, Nothing)
        End Sub
        
        ''' <summary>
        ''' Like GetDataPBAsync, this sends sError and bNoData only as inputs. The server's values
        ''' come back through GetDataPBAdminCompleted.
        ''' </summary>
        Public Overloads Sub GetDataPBAdminAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean, ByVal userState As Object)
            If (Me.GetDataPBAdminOperationCompleted Is Nothing) Then
                Me.GetDataPBAdminOperationCompleted = AddressOf Me.OnGetDataPBAdminOperationCompleted
            End If
            Me.InvokeAsync("GetDataPBAdmin", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime}, Me.GetDataPBAdminOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataPBAdminOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field, so with no subscriber the finished call's results
            ' are discarded.
            If (Not (Me.GetDataPBAdminCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataPBAdminCompleted(Me, New GetDataPBAdminCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Third operation with the GetDataPB parameter list. sTickFrom and bGetFromTickTime are
        ''' passed to the server unchanged and never read in this method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataPBCommodity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataPBCommodity(ByVal sDate As String, ByVal sTickFrom As String, ByRef sError As String, ByRef bNoData As Boolean, ByVal bGetFromTickTime As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same three-slot reply: bytes at 0, error text at 1, no-data flag at 2.
            Dim results() As Object = Me.Invoke("GetDataPBCommodity", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetDataPBCommodityAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean)
            Me.GetDataPBCommodityAsync(sDate, sTickFrom, sError, bNoData, bGetFromTickTime, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is cached in GetDataPBCommodityOperationCompleted on first use and reused
        ''' for every later call.
        ''' </summary>
        Public Overloads Sub GetDataPBCommodityAsync(ByVal sDate As String, ByVal sTickFrom As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal bGetFromTickTime As Boolean, ByVal userState As Object)
            If (Me.GetDataPBCommodityOperationCompleted Is Nothing) Then
                Me.GetDataPBCommodityOperationCompleted = AddressOf Me.OnGetDataPBCommodityOperationCompleted
            End If
            Me.InvokeAsync("GetDataPBCommodity", New Object() {sDate, sTickFrom, sError, bNoData, bGetFromTickTime}, Me.GetDataPBCommodityOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataPBCommodityOperationCompleted(ByVal arg As Object)
            ' Raises nothing when no handler is attached.
            If (Not (Me.GetDataPBCommodityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataPBCommodityCompleted(Me, New GetDataPBCommodityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a date and sSerID instead of the tick parameters. Its reply uses the same
        ''' three-part layout of bytes, error text and no-data flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMessagesForDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMessagesForDate(ByVal sDate As String, ByVal sSerID As String, ByRef sError As String, ByRef bNoData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Four parameters go out, but only sError and bNoData come back, at results(1) and
            ' results(2). sDate and sSerID are input only.
            Dim results() As Object = Me.Invoke("GetMessagesForDate", New Object() {sDate, sSerID, sError, bNoData})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetMessagesForDateAsync(ByVal sDate As String, ByVal sSerID As String, ByVal sError As String, ByVal bNoData As Boolean)
            Me.GetMessagesForDateAsync(sDate, sSerID, sError, bNoData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The ByVal sError and bNoData are request values only; their returned values arrive in
        ''' the event's results.
        ''' </summary>
        Public Overloads Sub GetMessagesForDateAsync(ByVal sDate As String, ByVal sSerID As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal userState As Object)
            If (Me.GetMessagesForDateOperationCompleted Is Nothing) Then
                Me.GetMessagesForDateOperationCompleted = AddressOf Me.OnGetMessagesForDateOperationCompleted
            End If
            Me.InvokeAsync("GetMessagesForDate", New Object() {sDate, sSerID, sError, bNoData}, Me.GetMessagesForDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMessagesForDateOperationCompleted(ByVal arg As Object)
            ' Skips event construction when no handler is attached.
            If (Not (Me.GetMessagesForDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMessagesForDateCompleted(Me, New GetMessagesForDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only byte-returning operation here with a single ByRef output. There is no no-data
        ''' flag, so the reply has just two elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductNotUsedData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductNotUsedData(ByVal sFromDate As String, ByVal sToDate As String, ByVal nProduct As Integer, ByRef sError As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' nProduct is sent as an integer element. results(0) holds the bytes and results(1)
            ' the error text; there is no results(2) to read.
            Dim results() As Object = Me.Invoke("GetProductNotUsedData", New Object() {sFromDate, sToDate, nProduct, sError})
            sError = CType(results(1),String)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetProductNotUsedDataAsync(ByVal sFromDate As String, ByVal sToDate As String, ByVal nProduct As Integer, ByVal sError As String)
            Me.GetProductNotUsedDataAsync(sFromDate, sToDate, nProduct, sError, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other Async overloads, sError here is only an input copy. The server's error
        ''' text comes back through GetProductNotUsedDataCompleted.
        ''' </summary>
        Public Overloads Sub GetProductNotUsedDataAsync(ByVal sFromDate As String, ByVal sToDate As String, ByVal nProduct As Integer, ByVal sError As String, ByVal userState As Object)
            If (Me.GetProductNotUsedDataOperationCompleted Is Nothing) Then
                Me.GetProductNotUsedDataOperationCompleted = AddressOf Me.OnGetProductNotUsedDataOperationCompleted
            End If
            Me.InvokeAsync("GetProductNotUsedData", New Object() {sFromDate, sToDate, nProduct, sError}, Me.GetProductNotUsedDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductNotUsedDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductNotUsedDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductNotUsedDataCompleted(Me, New GetProductNotUsedDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sRecoFile is both sent and replaced. The server receives the caller's current value and
        ''' returns a new one at results(1), while results(0) is the Boolean result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRecoFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRecoFile(ByRef sRecoFile As String) As Boolean
            Dim results() As Object = Me.Invoke("GetRecoFile", New Object() {sRecoFile})
            ' Overwrites the caller's string only after a successful reply. A SOAP fault leaves
            ' the passed-in value untouched.
            sRecoFile = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' With the string passed ByVal, the returned text is available only from the completed
        ''' event's results.
        ''' </summary>
        Public Overloads Sub GetRecoFileAsync(ByVal sRecoFile As String)
            Me.GetRecoFileAsync(sRecoFile, Nothing)
        End Sub
        
        Public Overloads Sub GetRecoFileAsync(ByVal sRecoFile As String, ByVal userState As Object)
            If (Me.GetRecoFileOperationCompleted Is Nothing) Then
                Me.GetRecoFileOperationCompleted = AddressOf Me.OnGetRecoFileOperationCompleted
            End If
            Me.InvokeAsync("GetRecoFile", New Object() {sRecoFile}, Me.GetRecoFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRecoFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRecoFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRecoFileCompleted(Me, New GetRecoFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five strings plus the current sErr and receives a Boolean along with the error
        ''' text. The reply holds exactly those two elements, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StoreSuggestion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StoreSuggestion(ByVal sSerialNr As String, ByVal sLicence As String, ByVal sBuild As String, ByVal sUsername As String, ByVal sSugg As String, ByRef sErr As String) As Boolean
            Dim results() As Object = Me.Invoke("StoreSuggestion", New Object() {sSerialNr, sLicence, sBuild, sUsername, sSugg, sErr})
            ' sErr is the only ByRef parameter, so it sits at results(1) right after the Boolean
            ' at results(0).
            sErr = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub StoreSuggestionAsync(ByVal sSerialNr As String, ByVal sLicence As String, ByVal sBuild As String, ByVal sUsername As String, ByVal sSugg As String, ByVal sErr As String)
            Me.StoreSuggestionAsync(sSerialNr, sLicence, sBuild, sUsername, sSugg, sErr, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is cached in StoreSuggestionOperationCompleted on first use; userState is
        ''' returned untouched in the event arguments.
        ''' </summary>
        Public Overloads Sub StoreSuggestionAsync(ByVal sSerialNr As String, ByVal sLicence As String, ByVal sBuild As String, ByVal sUsername As String, ByVal sSugg As String, ByVal sErr As String, ByVal userState As Object)
            If (Me.StoreSuggestionOperationCompleted Is Nothing) Then
                Me.StoreSuggestionOperationCompleted = AddressOf Me.OnStoreSuggestionOperationCompleted
            End If
            Me.InvokeAsync("StoreSuggestion", New Object() {sSerialNr, sLicence, sBuild, sUsername, sSugg, sErr}, Me.StoreSuggestionOperationCompleted, userState)
        End Sub
        
        Private Sub OnStoreSuggestionOperationCompleted(ByVal arg As Object)
            ' No handler means the Boolean result and error text of the asynchronous call are
            ' dropped.
            If (Not (Me.StoreSuggestionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StoreSuggestionCompleted(Me, New StoreSuggestionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' dsBytes is ByRef. The byte array is uploaded as base64, and the array the server returns
        ''' replaces the caller's reference; this method does not write into the original array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDataPB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDataPB(ByVal sDate As String, ByVal sTime As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef dsBytes() As Byte, ByRef sError As String) As Boolean
            Dim results() As Object = Me.Invoke("SaveDataPB", New Object() {sDate, sTime, dsBytes, sError})
            ' The order differs from the getters here: results(1) is the returned dsBytes and
            ' results(2) the error text. ByRef outputs follow declaration order, and dsBytes is
            ' declared before sError.
            dsBytes = CType(results(1),Byte())
            sError = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Here the array goes out ByVal, so the server's returned dsBytes is reachable only
        ''' through the event results.
        ''' </summary>
        Public Overloads Sub SaveDataPBAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String)
            Me.SaveDataPBAsync(sDate, sTime, dsBytes, sError, Nothing)
        End Sub
        
        Public Overloads Sub SaveDataPBAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String, ByVal userState As Object)
            If (Me.SaveDataPBOperationCompleted Is Nothing) Then
                Me.SaveDataPBOperationCompleted = AddressOf Me.OnSaveDataPBOperationCompleted
            End If
            Me.InvokeAsync("SaveDataPB", New Object() {sDate, sTime, dsBytes, sError}, Me.SaveDataPBOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDataPBOperationCompleted(ByVal arg As Object)
            ' Builds the event arguments only if SaveDataPBCompleted has a handler.
            If (Not (Me.SaveDataPBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataPBCompleted(Me, New SaveDataPBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter list and reply layout as SaveDataPB, sent as a separate operation with
        ''' its own SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDataPBDebug", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDataPBDebug(ByVal sDate As String, ByVal sTime As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef dsBytes() As Byte, ByRef sError As String) As Boolean
            Dim results() As Object = Me.Invoke("SaveDataPBDebug", New Object() {sDate, sTime, dsBytes, sError})
            ' As in SaveDataPB, the returned array comes at results(1), ahead of the error text at
            ' results(2).
            dsBytes = CType(results(1),Byte())
            sError = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveDataPBDebugAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String)
            Me.SaveDataPBDebugAsync(sDate, sTime, dsBytes, sError, Nothing)
        End Sub
        
        Public Overloads Sub SaveDataPBDebugAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String, ByVal userState As Object)
            If (Me.SaveDataPBDebugOperationCompleted Is Nothing) Then
                Me.SaveDataPBDebugOperationCompleted = AddressOf Me.OnSaveDataPBDebugOperationCompleted
            End If
            Me.InvokeAsync("SaveDataPBDebug", New Object() {sDate, sTime, dsBytes, sError}, Me.SaveDataPBDebugOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDataPBDebugOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDataPBDebugCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataPBDebugCompleted(Me, New SaveDataPBDebugCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Third save operation with the SaveDataPB signature. The Boolean result is at results(0),
        ''' the returned array at 1 and the error text at 2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDataPBCommodity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDataPBCommodity(ByVal sDate As String, ByVal sTime As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef dsBytes() As Byte, ByRef sError As String) As Boolean
            Dim results() As Object = Me.Invoke("SaveDataPBCommodity", New Object() {sDate, sTime, dsBytes, sError})
            dsBytes = CType(results(1),Byte())
            sError = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveDataPBCommodityAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String)
            Me.SaveDataPBCommodityAsync(sDate, sTime, dsBytes, sError, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first call creates the cached delegate; later calls only start a new request.
        ''' </summary>
        Public Overloads Sub SaveDataPBCommodityAsync(ByVal sDate As String, ByVal sTime As String, ByVal dsBytes() As Byte, ByVal sError As String, ByVal userState As Object)
            If (Me.SaveDataPBCommodityOperationCompleted Is Nothing) Then
                Me.SaveDataPBCommodityOperationCompleted = AddressOf Me.OnSaveDataPBCommodityOperationCompleted
            End If
            Me.InvokeAsync("SaveDataPBCommodity", New Object() {sDate, sTime, dsBytes, sError}, Me.SaveDataPBCommodityOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDataPBCommodityOperationCompleted(ByVal arg As Object)
            ' The same subscription test as the other callbacks guards event creation.
            If (Not (Me.SaveDataPBCommodityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataPBCommodityCompleted(Me, New SaveDataPBCommodityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirrors GetMessagesForDate in inputs and reply layout; only the operation name and
        ''' action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEventsForDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEventsForDate(ByVal sDate As String, ByVal sSerID As String, ByRef sError As String, ByRef bNoData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Reply: bytes, then sError at results(1), then bNoData at results(2).
            Dim results() As Object = Me.Invoke("GetEventsForDate", New Object() {sDate, sSerID, sError, bNoData})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetEventsForDateAsync(ByVal sDate As String, ByVal sSerID As String, ByVal sError As String, ByVal bNoData As Boolean)
            Me.GetEventsForDateAsync(sDate, sSerID, sError, bNoData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the current sError and bNoData as inputs; the returned values come back in
        ''' GetEventsForDateCompleted.
        ''' </summary>
        Public Overloads Sub GetEventsForDateAsync(ByVal sDate As String, ByVal sSerID As String, ByVal sError As String, ByVal bNoData As Boolean, ByVal userState As Object)
            If (Me.GetEventsForDateOperationCompleted Is Nothing) Then
                Me.GetEventsForDateOperationCompleted = AddressOf Me.OnGetEventsForDateOperationCompleted
            End If
            Me.InvokeAsync("GetEventsForDate", New Object() {sDate, sSerID, sError, bNoData}, Me.GetEventsForDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEventsForDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEventsForDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEventsForDateCompleted(Me, New GetEventsForDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no inputs besides the ByRef pair. Their current values are still sent, because
        ''' Invoke serialises every element of the parameter array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCorrections", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCorrections(ByRef sError As String, ByRef bNoData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The reply follows the usual getter layout: bytes at 0, error text at 1, no-data flag
            ' at 2.
            Dim results() As Object = Me.Invoke("GetCorrections", New Object() {sError, bNoData})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetCorrectionsAsync(ByVal sError As String, ByVal bNoData As Boolean)
            Me.GetCorrectionsAsync(sError, bNoData, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the only per-call value the handler gets back unchanged, apart from the
        ''' results.
        ''' </summary>
        Public Overloads Sub GetCorrectionsAsync(ByVal sError As String, ByVal bNoData As Boolean, ByVal userState As Object)
            If (Me.GetCorrectionsOperationCompleted Is Nothing) Then
                Me.GetCorrectionsOperationCompleted = AddressOf Me.OnGetCorrectionsOperationCompleted
            End If
            Me.InvokeAsync("GetCorrections", New Object() {sError, bNoData}, Me.GetCorrectionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCorrectionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCorrectionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCorrectionsCompleted(Me, New GetCorrectionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the most outputs of any operation: four ByRef parameters come back after the Boolean
        ''' result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserDetails(ByVal sUsername As String, ByVal sSerialNr As String, ByVal sKeycode As String, ByRef sInformation As String, ByRef bChatEnabled As Boolean, ByRef sValidity As String, ByRef sError As String) As Boolean
            ' Worked layout: results(0) is the Boolean result, then results(1) sInformation,
            ' results(2) bChatEnabled, results(3) sValidity and results(4) sError. This matches
            ' the declaration order of the ByRef parameters, which skips the three input strings.
            Dim results() As Object = Me.Invoke("GetUserDetails", New Object() {sUsername, sSerialNr, sKeycode, sInformation, bChatEnabled, sValidity, sError})
            sInformation = CType(results(1),String)
            bChatEnabled = CType(results(2),Boolean)
            sValidity = CType(results(3),String)
            sError = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The three output strings and the flag are sent only as their current values; the
        ''' returned ones arrive through GetUserDetailsCompleted.
        ''' </summary>
        Public Overloads Sub GetUserDetailsAsync(ByVal sUsername As String, ByVal sSerialNr As String, ByVal sKeycode As String, ByVal sInformation As String, ByVal bChatEnabled As Boolean, ByVal sValidity As String, ByVal sError As String)
            Me.GetUserDetailsAsync(sUsername, sSerialNr, sKeycode, sInformation, bChatEnabled, sValidity, sError, Nothing)
        End Sub
        
        Public Overloads Sub GetUserDetailsAsync(ByVal sUsername As String, ByVal sSerialNr As String, ByVal sKeycode As String, ByVal sInformation As String, ByVal bChatEnabled As Boolean, ByVal sValidity As String, ByVal sError As String, ByVal userState As Object)
            If (Me.GetUserDetailsOperationCompleted Is Nothing) Then
                Me.GetUserDetailsOperationCompleted = AddressOf Me.OnGetUserDetailsOperationCompleted
            End If
            Me.InvokeAsync("GetUserDetails", New Object() {sUsername, sSerialNr, sKeycode, sInformation, bChatEnabled, sValidity, sError}, Me.GetUserDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserDetailsOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the user details returned by an asynchronous call are not
            ' delivered anywhere.
            If (Not (Me.GetUserDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserDetailsCompleted(Me, New GetUserDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Declares bNoData before sError, the reverse of the other byte-returning operations. The
        ''' index used for each cast below therefore differs from the others and must follow this
        ''' parameter order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCommodityAssist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommodityAssist(ByRef bNoData As Boolean, ByRef sError As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetCommodityAssist", New Object() {bNoData, sError})
            ' Here results(1) is the no-data flag and results(2) the error text.
            bNoData = CType(results(1),Boolean)
            sError = CType(results(2),String)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetCommodityAssistAsync(ByVal bNoData As Boolean, ByVal sError As String)
            Me.GetCommodityAssistAsync(bNoData, sError, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array keeps the bNoData, sError order of the synchronous method, so the
        ''' server sees the same request shape.
        ''' </summary>
        Public Overloads Sub GetCommodityAssistAsync(ByVal bNoData As Boolean, ByVal sError As String, ByVal userState As Object)
            If (Me.GetCommodityAssistOperationCompleted Is Nothing) Then
                Me.GetCommodityAssistOperationCompleted = AddressOf Me.OnGetCommodityAssistOperationCompleted
            End If
            Me.InvokeAsync("GetCommodityAssist", New Object() {bNoData, sError}, Me.GetCommodityAssistOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCommodityAssistOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommodityAssistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCommodityAssistCompleted(Me, New GetCommodityAssistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetCorrections: no inputs, bytes returned, with error text at results(1)
        ''' and the no-data flag at results(2).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTrendDecider", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTrendDecider(ByRef sError As String, ByRef bNoData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetTrendDecider", New Object() {sError, bNoData})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetTrendDeciderAsync(ByVal sError As String, ByVal bNoData As Boolean)
            Me.GetTrendDeciderAsync(sError, bNoData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetTrendDeciderOperationCompleted on first use and starts the request without
        ''' waiting.
        ''' </summary>
        Public Overloads Sub GetTrendDeciderAsync(ByVal sError As String, ByVal bNoData As Boolean, ByVal userState As Object)
            If (Me.GetTrendDeciderOperationCompleted Is Nothing) Then
                Me.GetTrendDeciderOperationCompleted = AddressOf Me.OnGetTrendDeciderOperationCompleted
            End If
            Me.InvokeAsync("GetTrendDecider", New Object() {sError, bNoData}, Me.GetTrendDeciderOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTrendDeciderOperationCompleted(ByVal arg As Object)
            ' The backing-field test avoids raising the event with no handler attached.
            If (Not (Me.GetTrendDeciderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTrendDeciderCompleted(Me, New GetTrendDeciderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape again as GetCorrections and GetTrendDecider, under its own operation name and
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetIDSP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIDSP(ByRef sError As String, ByRef bNoData As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Reply: bytes at 0, error text at 1, no-data flag at 2.
            Dim results() As Object = Me.Invoke("GetIDSP", New Object() {sError, bNoData})
            sError = CType(results(1),String)
            bNoData = CType(results(2),Boolean)
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetIDSPAsync(ByVal sError As String, ByVal bNoData As Boolean)
            Me.GetIDSPAsync(sError, bNoData, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other getters, sError and bNoData are request values only in the
        ''' asynchronous form.
        ''' </summary>
        Public Overloads Sub GetIDSPAsync(ByVal sError As String, ByVal bNoData As Boolean, ByVal userState As Object)
            If (Me.GetIDSPOperationCompleted Is Nothing) Then
                Me.GetIDSPOperationCompleted = AddressOf Me.OnGetIDSPOperationCompleted
            End If
            Me.InvokeAsync("GetIDSP", New Object() {sError, bNoData}, Me.GetIDSPOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIDSPOperationCompleted(ByVal arg As Object)
            ' Results of an unobserved call are discarded here.
            If (Not (Me.GetIDSPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIDSPCompleted(Me, New GetIDSPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base method only to expose it on this type. It cancels the pending
        ''' asynchronous call that was started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only when its host is localhost, compared without regard to case,
        ''' and its port is 1024 or higher. For example, host LocalHost on port 8080 gives True; the
        ''' same host on the default HTTP port 80 gives False, as does any other host name,
        ''' including a numeric loopback address.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the empty string instance, counts as not local without being parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The System.Uri constructor throws UriFormatException for a relative or malformed
            ' string, so such a URL makes this check fail, and with it the Url setter that calls
            ' it.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port holds the scheme default when the URL names none: 80 for http and 443 for
            ' https. Both fall below the 1024 threshold.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
