' Wraps a SOAP web service behind a SoapHttpClientProtocol client class. Its operations read and
' change mail messages, mailbox counts, folders, attachments, user accounts, passwords and version
' strings. Each operation has three ways in, and all three hand the base class the same operation
' name and the same argument array. The blocking form goes through Invoke, the Begin/End pair
' through BeginInvoke and EndInvoke, and the *Async form through InvokeAsync. An *Async call
' finishes through a lazily created SendOrPostCallback field, which runs an On…OperationCompleted
' handler, which raises the matching …Completed event. The constructor reads the endpoint from
' application settings. The shadowed Url and UseDefaultCredentials properties share one flag:
' default credentials are turned on for a localhost endpoint on port 1024 or above, and turned off
' again when the URL moves elsewhere, unless the caller set them.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WelreLix.wsEmail
    
    ''' <summary>
    ''' The binding name and namespace, together with each method's SoapDocumentMethod attribute,
    ''' decide the XML elements and SOAPAction headers sent on the wire, so they must match what the
    ''' service expects. DebuggerStepThrough makes the debugger step over every member here.
    ''' DesignerCategory "code" makes Visual Studio open the class in the code editor rather than a
    ''' component designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DORLAZAWebServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class DORLAZAWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one completion delegate per operation. Each stays Nothing until the first
        ''' *Async call for that operation creates it, and later calls reuse it. The base class
        ''' calls it with the finished call's InvokeCompletedEventArgs.
        ''' </summary>
        Private RetrieveDebugFileSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound only by RetrieveMailAsync, and only on its first call, so the delegate is
        ''' allocated once per client instance, not once per request.
        ''' </summary>
        Private RetrieveMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveMailBoxCountsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateFileCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveUnreadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangePasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveMasterAcctOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetMsgStatus and UpdateMsgStatus each have their own completion field and event, so
        ''' their asynchronous results never cross even when both are pending.
        ''' </summary>
        Private SetMsgStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateFileStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like the other completion fields it is only touched from the *Async overload that takes
        ''' a userState; the synchronous and Begin/End forms never use it.
        ''' </summary>
        Private SendMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NewAddUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AssignAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveFoldersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVersionMobileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckUploadsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveUploadMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateFoldersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveTerrorAlertOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveFileNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveCompanyIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled on demand by SendExternalMailAsync; nothing else in the class writes it.
        ''' </summary>
        Private SendExternalMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMsgStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Remembers whether the current UseDefaultCredentials value came from the caller. The Url
        ''' setter checks it before turning default credentials off. False means the value was set
        ''' automatically for a local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint is read once from the application settings entry
        ''' WelreLix_wsEmail_GetCustomer. A later change to that setting does not reach an existing
        ''' instance unless Url is assigned again.
        ''' </summary>
        Public Sub New()
            ' The base constructor must run before Url is assigned, because the shadowed Url
            ' setter reads MyBase.Url.
            MyBase.New
            ' Goes through the shadowed setter. The base Url has not been given a value here yet,
            ' so the setter's "was local" test cannot pass and credentials are left alone on this
            ' first assignment.
            Me.Url = Global.My.MySettings.Default.WelreLix_wsEmail_GetCustomer
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed property, whose setter marks the value
                ' as explicit. That is why the next line must come after it: it clears the flag so
                ' the value counts as automatic.
                Me.UseDefaultCredentials = true
                ' With the flag False, a later change of Url to a non-local address turns default
                ' credentials back off. Swapping this line with the one above would leave the flag
                ' True, and the credentials would stick.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set True from the start. Later Url changes
                ' then never alter UseDefaultCredentials, whatever address they move to.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can undo credentials that the
        ''' constructor turned on only because the endpoint was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, not the shadowed one. The flag therefore
                    ' stays False, and the credentials still count as automatic rather than
                    ' caller-chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored after the credential check, because the check compares
                ' the old base URL with the incoming value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment, even one that repeats the
        ''' current value, is recorded as explicit and stops the Url setter from changing it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once True, the flag is never set back to False by any member of this class after
                ' construction.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for calls started with RetrieveDebugFileSizeAsync. The blocking call and the
        ''' Begin/End pair never raise it. Handlers run through the completion path that InvokeAsync
        ''' captured.
        ''' </summary>
        Public Event RetrieveDebugFileSizeCompleted As RetrieveDebugFileSizeCompletedEventHandler
        
        Public Event RetrieveMailCompleted As RetrieveMailCompletedEventHandler
        
        Public Event RetrieveMailBoxCountsCompleted As RetrieveMailBoxCountsCompletedEventHandler
        
        Public Event UpdateFileCountCompleted As UpdateFileCountCompletedEventHandler
        
        Public Event RetrieveUnreadCompleted As RetrieveUnreadCompletedEventHandler
        
        ''' <summary>
        ''' Raised after VerifyLoginAsync finishes, whether it succeeded, failed or was cancelled.
        ''' Handlers must check the Error and Cancelled values passed in the event arguments before
        ''' trusting the result.
        ''' </summary>
        Public Event VerifyLoginCompleted As VerifyLoginCompletedEventHandler
        
        Public Event ChangePasswordCompleted As ChangePasswordCompletedEventHandler
        
        Public Event RetrieveMasterAcctCompleted As RetrieveMasterAcctCompletedEventHandler
        
        Public Event SetMsgStatusCompleted As SetMsgStatusCompletedEventHandler
        
        Public Event UpdateFileStatusCompleted As UpdateFileStatusCompletedEventHandler
        
        Public Event UpdateMessageCompleted As UpdateMessageCompletedEventHandler
        
        Public Event RetrieveUsersCompleted As RetrieveUsersCompletedEventHandler
        
        ''' <summary>
        ''' Handlers get the SendMail result wrapped in SendMailCompletedEventArgs. A SOAP fault or
        ''' network error arrives in the Error value instead of being thrown.
        ''' </summary>
        Public Event SendMailCompleted As SendMailCompletedEventHandler
        
        Public Event GetUserCountCompleted As GetUserCountCompletedEventHandler
        
        Public Event NewAddUserCompleted As NewAddUserCompletedEventHandler
        
        Public Event AssignAttachmentCompleted As AssignAttachmentCompletedEventHandler
        
        Public Event UpdateUserCompleted As UpdateUserCompletedEventHandler
        
        Public Event DeleteUserCompleted As DeleteUserCompletedEventHandler
        
        Public Event GetUserInfoCompleted As GetUserInfoCompletedEventHandler
        
        Public Event RetrieveFoldersCompleted As RetrieveFoldersCompletedEventHandler
        
        Public Event GetVersionCompleted As GetVersionCompletedEventHandler
        
        Public Event GetVersionMobileCompleted As GetVersionMobileCompletedEventHandler
        
        Public Event CheckUploadsCompleted As CheckUploadsCompletedEventHandler
        
        Public Event RetrieveUploadMasterCompleted As RetrieveUploadMasterCompletedEventHandler
        
        Public Event UpdateFoldersCompleted As UpdateFoldersCompletedEventHandler
        
        Public Event RetrieveTerrorAlertCompleted As RetrieveTerrorAlertCompletedEventHandler
        
        Public Event RetrieveFileNamesCompleted As RetrieveFileNamesCompletedEventHandler
        
        Public Event RetrieveCompanyIDCompleted As RetrieveCompanyIDCompletedEventHandler
        
        Public Event SendExternalMailCompleted As SendExternalMailCompletedEventHandler
        
        ''' <summary>
        ''' The last of the completion events. Like the others, it has no subscribers by default,
        ''' and then the matching handler skips building arguments altogether.
        ''' </summary>
        Public Event UpdateMsgStatusCompleted As UpdateMsgStatusCompletedEventHandler
        
        ''' <summary>
        ''' The first attribute argument is sent as the SOAPAction header. Literal use with the
        ''' Wrapped style puts the parameters, under their declared names, inside one request
        ''' element named after the operation, in the tempuri.org namespace. Renaming a parameter
        ''' therefore changes the XML element the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveDebugFileSize", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveDebugFileSize(ByVal strProgID As String, ByVal intProgram As Integer) As Integer
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the method name exactly. The array order must follow the parameter order. The
            ' call blocks until the response arrives and throws on a SOAP fault or transport
            ' error.
            Dim results() As Object = Me.Invoke("RetrieveDebugFileSize", New Object() {strProgID, intProgram})
            ' The return value sits at index 0 of the results. If the response carries no value,
            ' VB converts Nothing to 0 for an Integer instead of throwing.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the request without blocking. The returned IAsyncResult must later be passed to
        ''' EndRetrieveDebugFileSize to get the Integer or the exception.
        ''' </summary>
        Public Function BeginRetrieveDebugFileSize(ByVal strProgID As String, ByVal intProgram As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveDebugFileSize", New Object() {strProgID, intProgram}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the call that BeginRetrieveDebugFileSize started has finished. Any fault or
        ''' transport error from that call is thrown here, not in Begin.
        ''' </summary>
        Public Function EndRetrieveDebugFileSize(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Every call made this way carries the same Nothing in its
        ''' completion event, so handlers cannot tell such calls apart by state.
        ''' </summary>
        Public Overloads Sub RetrieveDebugFileSizeAsync(ByVal strProgID As String, ByVal intProgram As Integer)
            Me.RetrieveDebugFileSizeAsync(strProgID, intProgram, Nothing)
        End Sub
        
        Public Overloads Sub RetrieveDebugFileSizeAsync(ByVal strProgID As String, ByVal intProgram As Integer, ByVal userState As Object)
            ' Creates the delegate the first time only, so every later call of this overload
            ' reuses the same callback instance.
            If (Me.RetrieveDebugFileSizeOperationCompleted Is Nothing) Then
                Me.RetrieveDebugFileSizeOperationCompleted = AddressOf Me.OnRetrieveDebugFileSizeOperationCompleted
            End If
            ' Returns at once. The base class calls the completion delegate when the call ends,
            ' through the synchronization context that was current here; in a Windows Forms UI
            ' thread that is the UI thread. userState is the key CancelAsync uses to find this
            ' call.
            Me.InvokeAsync("RetrieveDebugFileSize", New Object() {strProgID, intProgram}, Me.RetrieveDebugFileSizeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion posted by the base class and turns it into the typed
        ''' RetrieveDebugFileSizeCompleted event.
        ''' </summary>
        Private Sub OnRetrieveDebugFileSizeOperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field VB generates for the event. Nothing means no handler
            ' is attached, and then no event-args object is built.
            If (Not (Me.RetrieveDebugFileSizeCompletedEvent) Is Nothing) Then
                ' The base class always posts an InvokeCompletedEventArgs to this delegate. The
                ' cast makes its Results, Error, Cancelled and UserState available.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. The typed
                ' arguments class reads the Integer result from Results.
                RaiseEvent RetrieveDebugFileSizeCompleted(Me, New RetrieveDebugFileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Its SOAP request element carries four child elements in this order: strProgID, strAcct,
        ''' strUser, intType. The parameter names are the element names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveMail(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer) As System.Data.DataSet
            ' Sends the four values in declared order. A SOAP fault raised by the service comes
            ' back to the caller as an exception from this line.
            Dim results() As Object = Me.Invoke("RetrieveMail", New Object() {strProgID, strAcct, strUser, intType})
            ' The DataSet is rebuilt from the XML response. If the response holds no value, the
            ' cast yields Nothing rather than an empty DataSet, so callers must check for Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveMail. It takes the same four service arguments plus a callback and
        ''' state, and passes callback and asyncState to BeginInvoke untouched.
        ''' </summary>
        Public Function BeginRetrieveMail(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveMail", New Object() {strProgID, strAcct, strUser, intType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult from BeginRetrieveMail. It waits if the call is still
        ''' running and then returns the deserialized DataSet, or throws the call's error.
        ''' </summary>
        Public Function EndRetrieveMail(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no state. Completion arrives only through
        ''' RetrieveMailCompleted.
        ''' </summary>
        Public Overloads Sub RetrieveMailAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer)
            Me.RetrieveMailAsync(strProgID, strAcct, strUser, intType, Nothing)
        End Sub
        
        Public Overloads Sub RetrieveMailAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal userState As Object)
            ' The completion delegate is bound to this instance's handler, so events are raised on
            ' the client object that started the call.
            If (Me.RetrieveMailOperationCompleted Is Nothing) Then
                Me.RetrieveMailOperationCompleted = AddressOf Me.OnRetrieveMailOperationCompleted
            End If
            ' Failures are not thrown from here. They come back in the Error value of the
            ' RetrieveMailCompleted event.
            Me.InvokeAsync("RetrieveMail", New Object() {strProgID, strAcct, strUser, intType}, Me.RetrieveMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveMailOperationCompleted(ByVal arg As Object)
            ' The check and the raise are not locked together, so a handler removed on another
            ' thread between the two may still be called once.
            If (Not (Me.RetrieveMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw Results array. The DataSet sits at index 0, as in
                ' the synchronous form.
                RaiseEvent RetrieveMailCompleted(Me, New RetrieveMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same four parameters, in the same order and with the same names, as RetrieveMail. The
        ''' SOAPAction and wrapper element differ, and the reply is an Integer instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveMailBoxCounts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveMailBoxCounts(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer) As Integer
            ' Both the strings and intType go in one Object array. intType is boxed and written as
            ' an XML integer element.
            Dim results() As Object = Me.Invoke("RetrieveMailBoxCounts", New Object() {strProgID, strAcct, strUser, intType})
            ' A missing return value converts to 0, so callers cannot tell "no value" from a real
            ' count of 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin half of RetrieveMailBoxCounts. No network result is available until
        ''' EndRetrieveMailBoxCounts is called with the returned token.
        ''' </summary>
        Public Function BeginRetrieveMailBoxCounts(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveMailBoxCounts", New Object() {strProgID, strAcct, strUser, intType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Integer from index 0, or throws whatever error ended the call.
        ''' </summary>
        Public Function EndRetrieveMailBoxCounts(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Calls the overload below with Nothing as state.
        ''' </summary>
        Public Overloads Sub RetrieveMailBoxCountsAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer)
            Me.RetrieveMailBoxCountsAsync(strProgID, strAcct, strUser, intType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each such call registers a pending operation under its userState, and CancelAsync finds
        ''' it by that state.
        ''' </summary>
        Public Overloads Sub RetrieveMailBoxCountsAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal userState As Object)
            If (Me.RetrieveMailBoxCountsOperationCompleted Is Nothing) Then
                Me.RetrieveMailBoxCountsOperationCompleted = AddressOf Me.OnRetrieveMailBoxCountsOperationCompleted
            End If
            ' Shares the operation name and argument layout with the synchronous form, so both
            ' forms send identical SOAP bodies.
            Me.InvokeAsync("RetrieveMailBoxCounts", New Object() {strProgID, strAcct, strUser, intType}, Me.RetrieveMailBoxCountsOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveMailBoxCountsOperationCompleted(ByVal arg As Object)
            ' Skips all work when nobody listens to RetrieveMailBoxCountsCompleted, so unheard
            ' results are dropped.
            If (Not (Me.RetrieveMailBoxCountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A cancelled call still arrives here, with Cancelled set. Handlers must not read
                ' the result in that case.
                RaiseEvent RetrieveMailBoxCountsCompleted(Me, New RetrieveMailBoxCountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two parameters, a program string and a message number, sent as elements strProgID and
        ''' intMsgID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateFileCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateFileCount(ByVal strProgID As String, ByVal intMsgID As Integer) As Integer
            ' intMsgID is boxed into the argument array. The service, not this client, decides
            ' what an unknown message number does.
            Dim results() As Object = Me.Invoke("UpdateFileCount", New Object() {strProgID, intMsgID})
            ' An absent return value becomes 0 through VB's conversion of Nothing to Integer.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Non-blocking start of UpdateFileCount. The pair must be completed with
        ''' EndUpdateFileCount, or the Integer reply is never read.
        ''' </summary>
        Public Function BeginUpdateFileCount(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateFileCount", New Object() {strProgID, intMsgID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The End call both waits for the result and reports errors. Skipping it hides any fault
        ''' the service returned.
        ''' </summary>
        Public Function EndUpdateFileCount(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state, like every short *Async overload here.
        ''' </summary>
        Public Overloads Sub UpdateFileCountAsync(ByVal strProgID As String, ByVal intMsgID As Integer)
            Me.UpdateFileCountAsync(strProgID, intMsgID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateFileCountAsync(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal userState As Object)
            ' A later caller on any thread may find the field already set and reuse it. Both
            ' threads would assign the same target, so a race only repeats the assignment.
            If (Me.UpdateFileCountOperationCompleted Is Nothing) Then
                Me.UpdateFileCountOperationCompleted = AddressOf Me.OnUpdateFileCountOperationCompleted
            End If
            ' The base class tracks this call under userState until it completes or is cancelled.
            Me.InvokeAsync("UpdateFileCount", New Object() {strProgID, intMsgID}, Me.UpdateFileCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateFileCountOperationCompleted(ByVal arg As Object)
            ' The event's backing field is only read here, so attaching a handler after the call
            ' has finished does not deliver the earlier result.
            If (Not (Me.UpdateFileCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UpdateFileCountCompletedEventArgs gets the unchanged Results array. Error is
                ' non-Nothing when the call failed.
                RaiseEvent UpdateFileCountCompleted(Me, New UpdateFileCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument layout as RetrieveMail: program, account, user, then type, and likewise
        ''' returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveUnread", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveUnread(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer) As System.Data.DataSet
            ' Blocking request. The thread waits for the whole response before the DataSet is
            ' built.
            Dim results() As Object = Me.Invoke("RetrieveUnread", New Object() {strProgID, strAcct, strUser, intType})
            ' Nothing is returned when the reply carries no DataSet. Calling members on it
            ' straight away would throw NullReferenceException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form for RetrieveUnread. callback may be Nothing, in which case the caller must
        ''' poll or wait on the IAsyncResult before calling End.
        ''' </summary>
        Public Function BeginRetrieveUnread(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveUnread", New Object() {strProgID, strAcct, strUser, intType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and returns the DataSet started by BeginRetrieveUnread.
        ''' </summary>
        Public Function EndRetrieveUnread(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload. Its UserState in the completion event is Nothing.
        ''' </summary>
        Public Overloads Sub RetrieveUnreadAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer)
            Me.RetrieveUnreadAsync(strProgID, strAcct, strUser, intType, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first use binds OnRetrieveUnreadOperationCompleted, and later uses skip the
        ''' assignment.
        ''' </summary>
        Public Overloads Sub RetrieveUnreadAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal intType As Integer, ByVal userState As Object)
            If (Me.RetrieveUnreadOperationCompleted Is Nothing) Then
                Me.RetrieveUnreadOperationCompleted = AddressOf Me.OnRetrieveUnreadOperationCompleted
            End If
            ' Argument order must match RetrieveUnread's declared parameters, because the
            ' serializer maps array positions to elements.
            Me.InvokeAsync("RetrieveUnread", New Object() {strProgID, strAcct, strUser, intType}, Me.RetrieveUnreadOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveUnreadOperationCompleted(ByVal arg As Object)
            ' Builds no event arguments when RetrieveUnreadCompleted has no subscribers.
            If (Not (Me.RetrieveUnreadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The arguments pass Error through, so a failed call reaches handlers instead of
                ' being thrown on the posting thread.
                RaiseEvent RetrieveUnreadCompleted(Me, New RetrieveUnreadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is spelled strprogID here. In the wrapped literal style that exact name,
        ''' case included, becomes the XML element name, because XML names are case-sensitive.
        ''' Changing its case changes what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyLogin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifyLogin(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String) As Boolean
            ' The password goes into the argument array and the SOAP body as an ordinary string
            ' element. This class applies no encoding of its own.
            Dim results() As Object = Me.Invoke("VerifyLogin", New Object() {strprogID, strAcct, strUser, strPassword})
            ' A reply without a value converts to False, which a caller cannot tell from a
            ' rejected login.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of VerifyLogin. The same four strings are carried, including the password.
        ''' </summary>
        Public Function BeginVerifyLogin(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("VerifyLogin", New Object() {strprogID, strAcct, strUser, strPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished call, or throws the call's error.
        ''' </summary>
        Public Function EndVerifyLogin(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards to the five-argument overload with Nothing state.
        ''' </summary>
        Public Overloads Sub VerifyLoginAsync(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String)
            Me.VerifyLoginAsync(strprogID, strAcct, strUser, strPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the login check through InvokeAsync. The result arrives later in
        ''' VerifyLoginCompleted, not as a return value.
        ''' </summary>
        Public Overloads Sub VerifyLoginAsync(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String, ByVal userState As Object)
            If (Me.VerifyLoginOperationCompleted Is Nothing) Then
                Me.VerifyLoginOperationCompleted = AddressOf Me.OnVerifyLoginOperationCompleted
            End If
            ' Same operation name string as VerifyLogin, which is how the base class finds the
            ' SOAP metadata on that method.
            Me.InvokeAsync("VerifyLogin", New Object() {strprogID, strAcct, strUser, strPassword}, Me.VerifyLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnVerifyLoginOperationCompleted(ByVal arg As Object)
            ' No subscribers means the login result is discarded silently.
            If (Not (Me.VerifyLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean outcome lives in the Results array that the typed arguments wrap.
                ' Handlers check Error first.
                RaiseEvent VerifyLoginCompleted(Me, New VerifyLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five parameters, with the current and the new password as separate string elements named
        ''' strpassword and strNewPassword, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ChangePassword", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangePassword(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strpassword As String, ByVal strNewPassword As String) As Boolean
            ' The two passwords take array slots 3 and 4. Swapping them in the array would send
            ' each value under the other's element name.
            Dim results() As Object = Me.Invoke("ChangePassword", New Object() {strprogID, strAcct, strUser, strpassword, strNewPassword})
            ' Missing return values read as False, as with VerifyLogin.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of ChangePassword. Both passwords are held in the argument array until the
        ''' request is written.
        ''' </summary>
        Public Function BeginChangePassword(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strpassword As String, ByVal strNewPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ChangePassword", New Object() {strprogID, strAcct, strUser, strpassword, strNewPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Gets the Boolean result of the password change started by BeginChangePassword.
        ''' </summary>
        Public Function EndChangePassword(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload for ChangePasswordAsync.
        ''' </summary>
        Public Overloads Sub ChangePasswordAsync(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strpassword As String, ByVal strNewPassword As String)
            Me.ChangePasswordAsync(strprogID, strAcct, strUser, strpassword, strNewPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the password change without blocking the caller.
        ''' </summary>
        Public Overloads Sub ChangePasswordAsync(ByVal strprogID As String, ByVal strAcct As String, ByVal strUser As String, ByVal strpassword As String, ByVal strNewPassword As String, ByVal userState As Object)
            If (Me.ChangePasswordOperationCompleted Is Nothing) Then
                Me.ChangePasswordOperationCompleted = AddressOf Me.OnChangePasswordOperationCompleted
            End If
            ' The argument layout is identical to the blocking ChangePassword, so both forms
            ' produce the same request body.
            Me.InvokeAsync("ChangePassword", New Object() {strprogID, strAcct, strUser, strpassword, strNewPassword}, Me.ChangePasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangePasswordOperationCompleted(ByVal arg As Object)
            ' Skips raising when ChangePasswordCompleted has no handlers.
            If (Not (Me.ChangePasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read Cancelled as well. A cancelled change reports no Boolean result.
                RaiseEvent ChangePasswordCompleted(Me, New ChangePasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is spelled strprogid, all lowercase. As a wrapped literal element name it
        ''' must keep this exact spelling for the request to carry it under the name the service
        ''' expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveMasterAcct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveMasterAcct(ByVal strprogid As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String) As System.Data.DataSet
            ' Four strings in declared order, including a password.
            Dim results() As Object = Me.Invoke("RetrieveMasterAcct", New Object() {strprogid, strAcct, strUser, strPassword})
            ' As with the other DataSet operations, an empty reply gives Nothing, not an empty
            ' DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveMasterAcct.
        ''' </summary>
        Public Function BeginRetrieveMasterAcct(ByVal strprogid As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveMasterAcct", New Object() {strprogid, strAcct, strUser, strPassword}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the matching Begin call completes, then casts index 0 to DataSet.
        ''' </summary>
        Public Function EndRetrieveMasterAcct(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveMasterAcctAsync(ByVal strprogid As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String)
            Me.RetrieveMasterAcctAsync(strprogid, strAcct, strUser, strPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the handler and starts the request.
        ''' </summary>
        Public Overloads Sub RetrieveMasterAcctAsync(ByVal strprogid As String, ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String, ByVal userState As Object)
            If (Me.RetrieveMasterAcctOperationCompleted Is Nothing) Then
                Me.RetrieveMasterAcctOperationCompleted = AddressOf Me.OnRetrieveMasterAcctOperationCompleted
            End If
            ' The result surfaces through RetrieveMasterAcctCompleted.
            Me.InvokeAsync("RetrieveMasterAcct", New Object() {strprogid, strAcct, strUser, strPassword}, Me.RetrieveMasterAcctOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveMasterAcctOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without subscribers.
            If (Not (Me.RetrieveMasterAcctCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the unchanged base results.
                RaiseEvent RetrieveMasterAcctCompleted(Me, New RetrieveMasterAcctCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a message number and a new status as integers. The client does not check either
        ''' value against any range before sending.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetMsgStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetMsgStatus(ByVal strProgID As String, ByVal intMSGID As Integer, ByVal intNewStatus As Integer) As Boolean
            ' Three values in order: program string, message number, status.
            Dim results() As Object = Me.Invoke("SetMsgStatus", New Object() {strProgID, intMSGID, intNewStatus})
            ' A missing reply value yields False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of SetMsgStatus.
        ''' </summary>
        Public Function BeginSetMsgStatus(ByVal strProgID As String, ByVal intMSGID As Integer, ByVal intNewStatus As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetMsgStatus", New Object() {strProgID, intMSGID, intNewStatus}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean reply, or throws the call's error.
        ''' </summary>
        Public Function EndSetMsgStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of SetMsgStatusAsync.
        ''' </summary>
        Public Overloads Sub SetMsgStatusAsync(ByVal strProgID As String, ByVal intMSGID As Integer, ByVal intNewStatus As Integer)
            Me.SetMsgStatusAsync(strProgID, intMSGID, intNewStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the status update through the event-based pattern.
        ''' </summary>
        Public Overloads Sub SetMsgStatusAsync(ByVal strProgID As String, ByVal intMSGID As Integer, ByVal intNewStatus As Integer, ByVal userState As Object)
            If (Me.SetMsgStatusOperationCompleted Is Nothing) Then
                Me.SetMsgStatusOperationCompleted = AddressOf Me.OnSetMsgStatusOperationCompleted
            End If
            ' The operation name must stay "SetMsgStatus", not the similar "UpdateMsgStatus", or
            ' the call would be sent with the other method's parameter layout.
            Me.InvokeAsync("SetMsgStatus", New Object() {strProgID, intMSGID, intNewStatus}, Me.SetMsgStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetMsgStatusOperationCompleted(ByVal arg As Object)
            ' Raises only when handlers are attached.
            If (Not (Me.SetMsgStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean result is inside Results. Error and Cancelled pass through as
                ' received.
                RaiseEvent SetMsgStatusCompleted(Me, New SetMsgStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five parameters, four of them integers. The parameter named intdownload is lowercase in
        ''' part, and that spelling is its element name on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateFileStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateFileStatus(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal intUpload As Integer, ByVal intdownload As Integer) As Boolean
            ' The integers are boxed in declared order, so intUpload and intdownload must not
            ' trade places.
            Dim results() As Object = Me.Invoke("UpdateFileStatus", New Object() {strProgID, intMsgID, intNewStatus, intUpload, intdownload})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of UpdateFileStatus.
        ''' </summary>
        Public Function BeginUpdateFileStatus(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal intUpload As Integer, ByVal intdownload As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateFileStatus", New Object() {strProgID, intMsgID, intNewStatus, intUpload, intdownload}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call begun by BeginUpdateFileStatus.
        ''' </summary>
        Public Function EndUpdateFileStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub UpdateFileStatusAsync(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal intUpload As Integer, ByVal intdownload As Integer)
            Me.UpdateFileStatusAsync(strProgID, intMsgID, intNewStatus, intUpload, intdownload, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of UpdateFileStatus.
        ''' </summary>
        Public Overloads Sub UpdateFileStatusAsync(ByVal strProgID As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal intUpload As Integer, ByVal intdownload As Integer, ByVal userState As Object)
            If (Me.UpdateFileStatusOperationCompleted Is Nothing) Then
                Me.UpdateFileStatusOperationCompleted = AddressOf Me.OnUpdateFileStatusOperationCompleted
            End If
            ' Same array layout as the blocking call.
            Me.InvokeAsync("UpdateFileStatus", New Object() {strProgID, intMsgID, intNewStatus, intUpload, intdownload}, Me.UpdateFileStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateFileStatusOperationCompleted(ByVal arg As Object)
            ' The result is dropped when nobody listens.
            If (Not (Me.UpdateFileStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the base completion data unchanged.
                RaiseEvent UpdateFileStatusCompleted(Me, New UpdateFileStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends three text parts, strmessagea to strmessagec, after the message number. Each
        ''' becomes its own XML element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMessage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMessage(ByVal strprogid As String, ByVal intMsgID As Integer, ByVal strmessagea As String, ByVal strmessageb As String, ByVal strmessagec As String) As Boolean
            ' Any of the three strings may be Nothing. This method passes them on without
            ' checking, and serialization decides how Nothing is written.
            Dim results() As Object = Me.Invoke("UpdateMessage", New Object() {strprogid, intMsgID, strmessagea, strmessageb, strmessagec})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of UpdateMessage.
        ''' </summary>
        Public Function BeginUpdateMessage(ByVal strprogid As String, ByVal intMsgID As Integer, ByVal strmessagea As String, ByVal strmessageb As String, ByVal strmessagec As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateMessage", New Object() {strprogid, intMsgID, strmessagea, strmessageb, strmessagec}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished UpdateMessage call.
        ''' </summary>
        Public Function EndUpdateMessage(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub UpdateMessageAsync(ByVal strprogid As String, ByVal intMsgID As Integer, ByVal strmessagea As String, ByVal strmessageb As String, ByVal strmessagec As String)
            Me.UpdateMessageAsync(strprogid, intMsgID, strmessagea, strmessageb, strmessagec, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of UpdateMessage.
        ''' </summary>
        Public Overloads Sub UpdateMessageAsync(ByVal strprogid As String, ByVal intMsgID As Integer, ByVal strmessagea As String, ByVal strmessageb As String, ByVal strmessagec As String, ByVal userState As Object)
            If (Me.UpdateMessageOperationCompleted Is Nothing) Then
                Me.UpdateMessageOperationCompleted = AddressOf Me.OnUpdateMessageOperationCompleted
            End If
            ' The strings keep their slot order, 2 to 4, as in the blocking call.
            Me.InvokeAsync("UpdateMessage", New Object() {strprogid, intMsgID, strmessagea, strmessageb, strmessagec}, Me.UpdateMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateMessageOperationCompleted(ByVal arg As Object)
            ' Skips raising without subscribers.
            If (Not (Me.UpdateMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data.
                RaiseEvent UpdateMessageCompleted(Me, New UpdateMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameters are named stracct and struser, all lowercase, unlike the other
        ''' operations. On the wire they are sent under exactly these element names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveUsers(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intType As Integer) As System.Data.DataSet
            ' Five arguments in order, ending with the integer type.
            Dim results() As Object = Me.Invoke("RetrieveUsers", New Object() {strProgID, stracct, struser, strPassword, intType})
            ' Returns Nothing when the reply has no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveUsers.
        ''' </summary>
        Public Function BeginRetrieveUsers(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveUsers", New Object() {strProgID, stracct, struser, strPassword, intType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and casts the DataSet result.
        ''' </summary>
        Public Function EndRetrieveUsers(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveUsersAsync(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intType As Integer)
            Me.RetrieveUsersAsync(strProgID, stracct, struser, strPassword, intType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveUsers.
        ''' </summary>
        Public Overloads Sub RetrieveUsersAsync(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intType As Integer, ByVal userState As Object)
            If (Me.RetrieveUsersOperationCompleted Is Nothing) Then
                Me.RetrieveUsersOperationCompleted = AddressOf Me.OnRetrieveUsersOperationCompleted
            End If
            ' Argument array identical to the blocking form.
            Me.InvokeAsync("RetrieveUsers", New Object() {strProgID, stracct, struser, strPassword, intType}, Me.RetrieveUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveUsersOperationCompleted(ByVal arg As Object)
            ' Raises only when handlers exist.
            If (Not (Me.RetrieveUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the DataSet through the typed arguments after checking Error.
                RaiseEvent RetrieveUsersCompleted(Me, New RetrieveUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The widest operation, with thirteen parameters. The last is a MailOptions value that
        ''' XmlSerializer turns into a nested element. strMsgDate is sent as a string, so any date
        ''' format is whatever the caller puts in it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMail(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal strToUser As String, ByVal strMsgDate As String, ByVal strSubject As String, ByVal strHeaderA As String, ByVal strHeaderB As String, ByVal strHeaderC As String, ByVal strMessage As String, ByVal intSendType As Integer, ByVal structOptions As MailOptions) As Integer
            ' All thirteen values must sit in declared order. Inserting or moving one shifts every
            ' later element and sends values under the wrong names.
            Dim results() As Object = Me.Invoke("SendMail", New Object() {strProgID, stracct, struser, strPassword, strToUser, strMsgDate, strSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intSendType, structOptions})
            ' The Integer reply is read from index 0, and an absent value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin form of SendMail, with the same thirteen values followed by callback and state.
        ''' </summary>
        Public Function BeginSendMail(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal strToUser As String, ByVal strMsgDate As String, ByVal strSubject As String, ByVal strHeaderA As String, ByVal strHeaderB As String, ByVal strHeaderC As String, ByVal strMessage As String, ByVal intSendType As Integer, ByVal structOptions As MailOptions, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendMail", New Object() {strProgID, stracct, struser, strPassword, strToUser, strMsgDate, strSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intSendType, structOptions}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Integer from the finished SendMail call.
        ''' </summary>
        Public Function EndSendMail(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' No-state overload. It repeats all thirteen arguments in the same order.
        ''' </summary>
        Public Overloads Sub SendMailAsync(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal strToUser As String, ByVal strMsgDate As String, ByVal strSubject As String, ByVal strHeaderA As String, ByVal strHeaderB As String, ByVal strHeaderC As String, ByVal strMessage As String, ByVal intSendType As Integer, ByVal structOptions As MailOptions)
            Me.SendMailAsync(strProgID, stracct, struser, strPassword, strToUser, strMsgDate, strSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intSendType, structOptions, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of SendMail.
        ''' </summary>
        Public Overloads Sub SendMailAsync(ByVal strProgID As String, ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal strToUser As String, ByVal strMsgDate As String, ByVal strSubject As String, ByVal strHeaderA As String, ByVal strHeaderB As String, ByVal strHeaderC As String, ByVal strMessage As String, ByVal intSendType As Integer, ByVal structOptions As MailOptions, ByVal userState As Object)
            If (Me.SendMailOperationCompleted Is Nothing) Then
                Me.SendMailOperationCompleted = AddressOf Me.OnSendMailOperationCompleted
            End If
            ' Uses the same argument order as the blocking SendMail, so both forms build the same
            ' request body.
            Me.InvokeAsync("SendMail", New Object() {strProgID, stracct, struser, strPassword, strToUser, strMsgDate, strSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intSendType, structOptions}, Me.SendMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendMailOperationCompleted(ByVal arg As Object)
            ' Raises SendMailCompleted only when handlers are attached.
            If (Not (Me.SendMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result travels in Results. A failed send shows up in Error.
                RaiseEvent SendMailCompleted(Me, New SendMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the program and account strings, and returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserCount(ByVal strProgID As String, ByVal stracct As String) As Integer
            ' Two-element argument array.
            Dim results() As Object = Me.Invoke("GetUserCount", New Object() {strProgID, stracct})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin form of GetUserCount.
        ''' </summary>
        Public Function BeginGetUserCount(ByVal strProgID As String, ByVal stracct As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserCount", New Object() {strProgID, stracct}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Integer count from the finished call.
        ''' </summary>
        Public Function EndGetUserCount(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub GetUserCountAsync(ByVal strProgID As String, ByVal stracct As String)
            Me.GetUserCountAsync(strProgID, stracct, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of GetUserCount.
        ''' </summary>
        Public Overloads Sub GetUserCountAsync(ByVal strProgID As String, ByVal stracct As String, ByVal userState As Object)
            If (Me.GetUserCountOperationCompleted Is Nothing) Then
                Me.GetUserCountOperationCompleted = AddressOf Me.OnGetUserCountOperationCompleted
            End If
            ' Same two-element array as the blocking form.
            Me.InvokeAsync("GetUserCount", New Object() {strProgID, stracct}, Me.GetUserCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserCountOperationCompleted(ByVal arg As Object)
            ' Skips raising without subscribers.
            If (Not (Me.GetUserCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the base completion data.
                RaiseEvent GetUserCountCompleted(Me, New GetUserCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The third parameter is an AddUser value. XmlSerializer writes its public members as
        ''' child elements of structUser.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NewAddUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NewAddUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser) As Boolean
            ' The AddUser object is serialized when the request is sent. Changes made to it after
            ' this line returns do not affect that request.
            Dim results() As Object = Me.Invoke("NewAddUser", New Object() {strProgID, strAcct, structUser})
            ' A missing reply value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of NewAddUser. The AddUser object is read when the request is serialized, so
        ''' the caller should not change it before the call completes.
        ''' </summary>
        Public Function BeginNewAddUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NewAddUser", New Object() {strProgID, strAcct, structUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished NewAddUser call.
        ''' </summary>
        Public Function EndNewAddUser(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub NewAddUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser)
            Me.NewAddUserAsync(strProgID, strAcct, structUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of NewAddUser.
        ''' </summary>
        Public Overloads Sub NewAddUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal userState As Object)
            If (Me.NewAddUserOperationCompleted Is Nothing) Then
                Me.NewAddUserOperationCompleted = AddressOf Me.OnNewAddUserOperationCompleted
            End If
            ' Argument layout matches the blocking form.
            Me.InvokeAsync("NewAddUser", New Object() {strProgID, strAcct, structUser}, Me.NewAddUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnNewAddUserOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.NewAddUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data.
                RaiseEvent NewAddUserCompleted(Me, New NewAddUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Declared to return Object. The reply is passed on without a typed cast, so callers get
        ''' whatever the serializer produced for that element and must test its type themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AssignAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AssignAttachment(ByVal strProgID As String, ByVal MsgID As Integer, ByVal ToUser As String, ByVal AcctNum As String, ByVal intmastermsg As Integer) As Object
            ' The parameters MsgID, ToUser and AcctNum have no type prefix, and they go on the
            ' wire under exactly these names.
            Dim results() As Object = Me.Invoke("AssignAttachment", New Object() {strProgID, MsgID, ToUser, AcctNum, intmastermsg})
            ' Unlike the other operations, the value is returned without CType. Nothing passes
            ' through as Nothing rather than becoming a default value.
            Return results(0)
        End Function
        
        ''' <summary>
        ''' Begin form of AssignAttachment.
        ''' </summary>
        Public Function BeginAssignAttachment(ByVal strProgID As String, ByVal MsgID As Integer, ByVal ToUser As String, ByVal AcctNum As String, ByVal intmastermsg As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AssignAttachment", New Object() {strProgID, MsgID, ToUser, AcctNum, intmastermsg}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The CType to Object here changes nothing. The value comes back exactly as in the
        ''' blocking form.
        ''' </summary>
        Public Function EndAssignAttachment(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub AssignAttachmentAsync(ByVal strProgID As String, ByVal MsgID As Integer, ByVal ToUser As String, ByVal AcctNum As String, ByVal intmastermsg As Integer)
            Me.AssignAttachmentAsync(strProgID, MsgID, ToUser, AcctNum, intmastermsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of AssignAttachment.
        ''' </summary>
        Public Overloads Sub AssignAttachmentAsync(ByVal strProgID As String, ByVal MsgID As Integer, ByVal ToUser As String, ByVal AcctNum As String, ByVal intmastermsg As Integer, ByVal userState As Object)
            If (Me.AssignAttachmentOperationCompleted Is Nothing) Then
                Me.AssignAttachmentOperationCompleted = AddressOf Me.OnAssignAttachmentOperationCompleted
            End If
            ' Same five-element array as the blocking form.
            Me.InvokeAsync("AssignAttachment", New Object() {strProgID, MsgID, ToUser, AcctNum, intmastermsg}, Me.AssignAttachmentOperationCompleted, userState)
        End Sub
        
        Private Sub OnAssignAttachmentOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.AssignAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results go to the typed arguments unchanged.
                RaiseEvent AssignAttachmentCompleted(Me, New AssignAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same parameter list as NewAddUser, so the same AddUser shape is sent under a
        ''' different SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser) As Boolean
            ' AddUser is serialized in full, whichever of its members the service reads for an
            ' update.
            Dim results() As Object = Me.Invoke("UpdateUser", New Object() {strProgID, strAcct, structUser})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of UpdateUser.
        ''' </summary>
        Public Function BeginUpdateUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateUser", New Object() {strProgID, strAcct, structUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished UpdateUser call.
        ''' </summary>
        Public Function EndUpdateUser(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub UpdateUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser)
            Me.UpdateUserAsync(strProgID, strAcct, structUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of UpdateUser.
        ''' </summary>
        Public Overloads Sub UpdateUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal userState As Object)
            If (Me.UpdateUserOperationCompleted Is Nothing) Then
                Me.UpdateUserOperationCompleted = AddressOf Me.OnUpdateUserOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("UpdateUser", New Object() {strProgID, strAcct, structUser}, Me.UpdateUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateUserOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.UpdateUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent UpdateUserCompleted(Me, New UpdateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a whole AddUser value for the user to delete, not just a key. All its members are
        ''' serialized into the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser) As Boolean
            ' Three-element array, with the AddUser last.
            Dim results() As Object = Me.Invoke("DeleteUser", New Object() {strProgID, strAcct, structUser})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of DeleteUser.
        ''' </summary>
        Public Function BeginDeleteUser(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteUser", New Object() {strProgID, strAcct, structUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished DeleteUser call.
        ''' </summary>
        Public Function EndDeleteUser(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub DeleteUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser)
            Me.DeleteUserAsync(strProgID, strAcct, structUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of DeleteUser.
        ''' </summary>
        Public Overloads Sub DeleteUserAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal structUser As AddUser, ByVal userState As Object)
            If (Me.DeleteUserOperationCompleted Is Nothing) Then
                Me.DeleteUserOperationCompleted = AddressOf Me.OnDeleteUserOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("DeleteUser", New Object() {strProgID, strAcct, structUser}, Me.DeleteUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteUserOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.DeleteUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent DeleteUserCompleted(Me, New DeleteUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three strings in, a DataSet out. It has the same parameter layout as RetrieveFolders and
        ''' CheckUploads, told apart only by operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserInfo(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String) As System.Data.DataSet
            ' Program, account and user, in that order.
            Dim results() As Object = Me.Invoke("GetUserInfo", New Object() {strProgID, strAcct, strUser})
            ' Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of GetUserInfo.
        ''' </summary>
        Public Function BeginGetUserInfo(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserInfo", New Object() {strProgID, strAcct, strUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and casts the DataSet.
        ''' </summary>
        Public Function EndGetUserInfo(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub GetUserInfoAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String)
            Me.GetUserInfoAsync(strProgID, strAcct, strUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of GetUserInfo.
        ''' </summary>
        Public Overloads Sub GetUserInfoAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal userState As Object)
            If (Me.GetUserInfoOperationCompleted Is Nothing) Then
                Me.GetUserInfoOperationCompleted = AddressOf Me.OnGetUserInfoOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("GetUserInfo", New Object() {strProgID, strAcct, strUser}, Me.GetUserInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserInfoOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.GetUserInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent GetUserInfoCompleted(Me, New GetUserInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three string parameters as GetUserInfo. Only the operation name separates the two
        ''' requests.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveFolders", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveFolders(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String) As System.Data.DataSet
            ' The name string picks both the SOAPAction and the wrapper element.
            Dim results() As Object = Me.Invoke("RetrieveFolders", New Object() {strProgID, strAcct, strUser})
            ' Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveFolders.
        ''' </summary>
        Public Function BeginRetrieveFolders(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveFolders", New Object() {strProgID, strAcct, strUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts the finished call's index 0 to DataSet.
        ''' </summary>
        Public Function EndRetrieveFolders(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveFoldersAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String)
            Me.RetrieveFoldersAsync(strProgID, strAcct, strUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveFolders.
        ''' </summary>
        Public Overloads Sub RetrieveFoldersAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal userState As Object)
            If (Me.RetrieveFoldersOperationCompleted Is Nothing) Then
                Me.RetrieveFoldersOperationCompleted = AddressOf Me.OnRetrieveFoldersOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("RetrieveFolders", New Object() {strProgID, strAcct, strUser}, Me.RetrieveFoldersOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveFoldersOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.RetrieveFoldersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent RetrieveFoldersCompleted(Me, New RetrieveFoldersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the program string and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersion(ByVal strProgID As String) As String
            ' Single-element argument array.
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {strProgID})
            ' CType to String leaves Nothing as Nothing, so an empty reply gives Nothing, not an
            ' empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin form of GetVersion.
        ''' </summary>
        Public Function BeginGetVersion(ByVal strProgID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersion", New Object() {strProgID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String from the finished call.
        ''' </summary>
        Public Function EndGetVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub GetVersionAsync(ByVal strProgID As String)
            Me.GetVersionAsync(strProgID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of GetVersion.
        ''' </summary>
        Public Overloads Sub GetVersionAsync(ByVal strProgID As String, ByVal userState As Object)
            If (Me.GetVersionOperationCompleted Is Nothing) Then
                Me.GetVersionOperationCompleted = AddressOf Me.OnGetVersionOperationCompleted
            End If
            ' One-element array, as in the blocking form.
            Me.InvokeAsync("GetVersion", New Object() {strProgID}, Me.GetVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.GetVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent GetVersionCompleted(Me, New GetVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as GetVersion. The requests differ only in operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVersionMobile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersionMobile(ByVal strProgID As String) As String
            ' Its name string must be "GetVersionMobile". With "GetVersion" the call would be
            ' routed to the other operation.
            Dim results() As Object = Me.Invoke("GetVersionMobile", New Object() {strProgID})
            ' Nothing passes through when the reply has no string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin form of GetVersionMobile.
        ''' </summary>
        Public Function BeginGetVersionMobile(ByVal strProgID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersionMobile", New Object() {strProgID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String from the finished call.
        ''' </summary>
        Public Function EndGetVersionMobile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub GetVersionMobileAsync(ByVal strProgID As String)
            Me.GetVersionMobileAsync(strProgID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of GetVersionMobile.
        ''' </summary>
        Public Overloads Sub GetVersionMobileAsync(ByVal strProgID As String, ByVal userState As Object)
            If (Me.GetVersionMobileOperationCompleted Is Nothing) Then
                Me.GetVersionMobileOperationCompleted = AddressOf Me.OnGetVersionMobileOperationCompleted
            End If
            ' One-element array.
            Me.InvokeAsync("GetVersionMobile", New Object() {strProgID}, Me.GetVersionMobileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionMobileOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.GetVersionMobileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent GetVersionMobileCompleted(Me, New GetVersionMobileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three strings in, an Integer out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckUploads", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckUploads(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String) As Integer
            ' Program, account, user.
            Dim results() As Object = Me.Invoke("CheckUploads", New Object() {strProgID, strAcct, strUser})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin form of CheckUploads.
        ''' </summary>
        Public Function BeginCheckUploads(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CheckUploads", New Object() {strProgID, strAcct, strUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Integer from the finished call.
        ''' </summary>
        Public Function EndCheckUploads(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub CheckUploadsAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String)
            Me.CheckUploadsAsync(strProgID, strAcct, strUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of CheckUploads.
        ''' </summary>
        Public Overloads Sub CheckUploadsAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal userState As Object)
            If (Me.CheckUploadsOperationCompleted Is Nothing) Then
                Me.CheckUploadsOperationCompleted = AddressOf Me.OnCheckUploadsOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("CheckUploads", New Object() {strProgID, strAcct, strUser}, Me.CheckUploadsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckUploadsOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.CheckUploadsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent CheckUploadsCompleted(Me, New CheckUploadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and return type as CheckUploads. Only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveUploadMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveUploadMaster(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String) As Integer
            ' Three-element argument array.
            Dim results() As Object = Me.Invoke("RetrieveUploadMaster", New Object() {strProgID, strAcct, strUser})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveUploadMaster.
        ''' </summary>
        Public Function BeginRetrieveUploadMaster(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveUploadMaster", New Object() {strProgID, strAcct, strUser}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Integer from the finished call.
        ''' </summary>
        Public Function EndRetrieveUploadMaster(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveUploadMasterAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String)
            Me.RetrieveUploadMasterAsync(strProgID, strAcct, strUser, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveUploadMaster.
        ''' </summary>
        Public Overloads Sub RetrieveUploadMasterAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal userState As Object)
            If (Me.RetrieveUploadMasterOperationCompleted Is Nothing) Then
                Me.RetrieveUploadMasterOperationCompleted = AddressOf Me.OnRetrieveUploadMasterOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("RetrieveUploadMaster", New Object() {strProgID, strAcct, strUser}, Me.RetrieveUploadMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveUploadMasterOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.RetrieveUploadMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent RetrieveUploadMasterCompleted(Me, New RetrieveUploadMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a Folders value, which XmlSerializer writes as a nested element, followed by an
        ''' integer intPass. It returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateFolders", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateFolders(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal myFolders As Folders, ByVal intPass As Integer) As System.Data.DataSet
            ' The Folders object sits in slot 3, before intPass. Its state at serialization time
            ' is what the service receives.
            Dim results() As Object = Me.Invoke("UpdateFolders", New Object() {strProgID, strAcct, strUser, myFolders, intPass})
            ' Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form of UpdateFolders. The Folders object should not be changed until the request
        ''' has been sent.
        ''' </summary>
        Public Function BeginUpdateFolders(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal myFolders As Folders, ByVal intPass As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateFolders", New Object() {strProgID, strAcct, strUser, myFolders, intPass}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and casts the DataSet.
        ''' </summary>
        Public Function EndUpdateFolders(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub UpdateFoldersAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal myFolders As Folders, ByVal intPass As Integer)
            Me.UpdateFoldersAsync(strProgID, strAcct, strUser, myFolders, intPass, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of UpdateFolders.
        ''' </summary>
        Public Overloads Sub UpdateFoldersAsync(ByVal strProgID As String, ByVal strAcct As String, ByVal strUser As String, ByVal myFolders As Folders, ByVal intPass As Integer, ByVal userState As Object)
            If (Me.UpdateFoldersOperationCompleted Is Nothing) Then
                Me.UpdateFoldersOperationCompleted = AddressOf Me.OnUpdateFoldersOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("UpdateFolders", New Object() {strProgID, strAcct, strUser, myFolders, intPass}, Me.UpdateFoldersOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateFoldersOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.UpdateFoldersCompletedEvent) Is Nothing) Then
                ' The base class posts an InvokeCompletedEventArgs for this operation as for every
                ' other.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent UpdateFoldersCompleted(Me, New UpdateFoldersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the program string and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveTerrorAlert", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveTerrorAlert(ByVal strProgID As String) As String
            ' Single-element argument array.
            Dim results() As Object = Me.Invoke("RetrieveTerrorAlert", New Object() {strProgID})
            ' Nothing passes through for an empty reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveTerrorAlert.
        ''' </summary>
        Public Function BeginRetrieveTerrorAlert(ByVal strProgID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveTerrorAlert", New Object() {strProgID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String from the finished call.
        ''' </summary>
        Public Function EndRetrieveTerrorAlert(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveTerrorAlertAsync(ByVal strProgID As String)
            Me.RetrieveTerrorAlertAsync(strProgID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveTerrorAlert.
        ''' </summary>
        Public Overloads Sub RetrieveTerrorAlertAsync(ByVal strProgID As String, ByVal userState As Object)
            If (Me.RetrieveTerrorAlertOperationCompleted Is Nothing) Then
                Me.RetrieveTerrorAlertOperationCompleted = AddressOf Me.OnRetrieveTerrorAlertOperationCompleted
            End If
            ' One-element array.
            Me.InvokeAsync("RetrieveTerrorAlert", New Object() {strProgID}, Me.RetrieveTerrorAlertOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveTerrorAlertOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.RetrieveTerrorAlertCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent RetrieveTerrorAlertCompleted(Me, New RetrieveTerrorAlertCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' It is the only operation that returns a String array. The message number comes last and
        ''' is named intMsgId, with a lowercase d that is kept on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveFileNames", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveFileNames(ByVal strProgID As String, ByVal strUser As String, ByVal intMsgId As Integer) As String()
            ' Program, user, then message number. There is no account argument here.
            Dim results() As Object = Me.Invoke("RetrieveFileNames", New Object() {strProgID, strUser, intMsgId})
            ' The cast needs an actual String array. Nothing passes through, so callers must check
            ' for Nothing before reading Length.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveFileNames.
        ''' </summary>
        Public Function BeginRetrieveFileNames(ByVal strProgID As String, ByVal strUser As String, ByVal intMsgId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveFileNames", New Object() {strProgID, strUser, intMsgId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts the finished call's index 0 to a String array.
        ''' </summary>
        Public Function EndRetrieveFileNames(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveFileNamesAsync(ByVal strProgID As String, ByVal strUser As String, ByVal intMsgId As Integer)
            Me.RetrieveFileNamesAsync(strProgID, strUser, intMsgId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveFileNames.
        ''' </summary>
        Public Overloads Sub RetrieveFileNamesAsync(ByVal strProgID As String, ByVal strUser As String, ByVal intMsgId As Integer, ByVal userState As Object)
            If (Me.RetrieveFileNamesOperationCompleted Is Nothing) Then
                Me.RetrieveFileNamesOperationCompleted = AddressOf Me.OnRetrieveFileNamesOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("RetrieveFileNames", New Object() {strProgID, strUser, intMsgId}, Me.RetrieveFileNamesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveFileNamesOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.RetrieveFileNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent RetrieveFileNamesCompleted(Me, New RetrieveFileNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The account parameter here is strAcctNum, not strAcct, and that is the element name
        ''' sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveCompanyID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveCompanyID(ByVal strProgID As String, ByVal strAcctNum As String) As String
            ' Two-element argument array.
            Dim results() As Object = Me.Invoke("RetrieveCompanyID", New Object() {strProgID, strAcctNum})
            ' Nothing passes through for an empty reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Begin form of RetrieveCompanyID.
        ''' </summary>
        Public Function BeginRetrieveCompanyID(ByVal strProgID As String, ByVal strAcctNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RetrieveCompanyID", New Object() {strProgID, strAcctNum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String from the finished call.
        ''' </summary>
        Public Function EndRetrieveCompanyID(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub RetrieveCompanyIDAsync(ByVal strProgID As String, ByVal strAcctNum As String)
            Me.RetrieveCompanyIDAsync(strProgID, strAcctNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of RetrieveCompanyID.
        ''' </summary>
        Public Overloads Sub RetrieveCompanyIDAsync(ByVal strProgID As String, ByVal strAcctNum As String, ByVal userState As Object)
            If (Me.RetrieveCompanyIDOperationCompleted Is Nothing) Then
                Me.RetrieveCompanyIDOperationCompleted = AddressOf Me.OnRetrieveCompanyIDOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("RetrieveCompanyID", New Object() {strProgID, strAcctNum}, Me.RetrieveCompanyIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveCompanyIDOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.RetrieveCompanyIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent RetrieveCompanyIDCompleted(Me, New RetrieveCompanyIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two string parameters as RetrieveCompanyID, but it returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendExternalMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendExternalMail(ByVal strProgID As String, ByVal strAcctNum As String) As Boolean
            ' Program and account number.
            Dim results() As Object = Me.Invoke("SendExternalMail", New Object() {strProgID, strAcctNum})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of SendExternalMail.
        ''' </summary>
        Public Function BeginSendExternalMail(ByVal strProgID As String, ByVal strAcctNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendExternalMail", New Object() {strProgID, strAcctNum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished call.
        ''' </summary>
        Public Function EndSendExternalMail(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub SendExternalMailAsync(ByVal strProgID As String, ByVal strAcctNum As String)
            Me.SendExternalMailAsync(strProgID, strAcctNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of SendExternalMail.
        ''' </summary>
        Public Overloads Sub SendExternalMailAsync(ByVal strProgID As String, ByVal strAcctNum As String, ByVal userState As Object)
            If (Me.SendExternalMailOperationCompleted Is Nothing) Then
                Me.SendExternalMailOperationCompleted = AddressOf Me.OnSendExternalMailOperationCompleted
            End If
            ' Same array as the blocking form.
            Me.InvokeAsync("SendExternalMail", New Object() {strProgID, strAcctNum}, Me.SendExternalMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendExternalMailOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.SendExternalMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent SendExternalMailCompleted(Me, New SendExternalMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' It is the only operation without a program string. Its five parameters run account,
        ''' user, password, message number, new status.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMsgStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMsgStatus(ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer) As Boolean
            ' Argument positions differ from SetMsgStatus. Copying that method's array layout here
            ' would send values under the wrong element names.
            Dim results() As Object = Me.Invoke("UpdateMsgStatus", New Object() {stracct, struser, strPassword, intMsgID, intNewStatus})
            ' A missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin form of UpdateMsgStatus.
        ''' </summary>
        Public Function BeginUpdateMsgStatus(ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateMsgStatus", New Object() {stracct, struser, strPassword, intMsgID, intNewStatus}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean from the finished call.
        ''' </summary>
        Public Function EndUpdateMsgStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub UpdateMsgStatusAsync(ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer)
            Me.UpdateMsgStatusAsync(stracct, struser, strPassword, intMsgID, intNewStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of UpdateMsgStatus.
        ''' </summary>
        Public Overloads Sub UpdateMsgStatusAsync(ByVal stracct As String, ByVal struser As String, ByVal strPassword As String, ByVal intMsgID As Integer, ByVal intNewStatus As Integer, ByVal userState As Object)
            If (Me.UpdateMsgStatusOperationCompleted Is Nothing) Then
                Me.UpdateMsgStatusOperationCompleted = AddressOf Me.OnUpdateMsgStatusOperationCompleted
            End If
            ' Same five-element array as the blocking form.
            Me.InvokeAsync("UpdateMsgStatus", New Object() {stracct, struser, strPassword, intMsgID, intNewStatus}, Me.UpdateMsgStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateMsgStatusOperationCompleted(ByVal arg As Object)
            ' Raises only with handlers attached.
            If (Not (Me.UpdateMsgStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards completion data.
                RaiseEvent UpdateMsgStatusCompleted(Me, New UpdateMsgStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending *Async call registered under this userState. Its …Completed event
        ''' then arrives with Cancelled set instead of a result. Begin/End calls are not tracked by
        ''' userState and are not affected.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local. The constructor and the Url setter rely on
        ''' it to turn default credentials on or off.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' The empty check compares references with String.Empty. A Nothing URL or that
            ' instance returns False before a Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, so a bad
            ' Url value fails here rather than returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any host other than localhost, or a port below 1024, ends here.
            Return false
        End Function
    End Class
    
End Namespace
