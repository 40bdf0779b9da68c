' Wraps a SOAP web service operation that sends an email (recipient, subject, message text) and
' reports success as a Boolean. It offers a blocking call, a Begin/End pair and an event-based
' asynchronous call. All three pass the same three arguments to the base protocol under the
' operation name "Send" and take the Boolean from the first result element. The Url and
' UseDefaultCredentials properties share a flag, so default credentials switched on automatically
' for a localhost endpoint are switched off again when the address moves elsewhere, unless a
' caller set them directly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WelreLix.BriravelEmail
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BriravelEmailSoap", [Namespace]:="http://www.mailsystems.example/mailservice.asmx")>  _
    Public Class BriravelEmail
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback built once on the first SendAsync call and reused for every later
        ''' call.
        ''' </summary>
        Private SendOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials or the starting address is not
        ''' local. While it is True, the Url setter leaves the credentials setting untouched.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = "http://www.mailsystems.example/mailservice/mailservice.asmx"
            ' The default address here is not a localhost one, so the Else branch runs and the
            ' flag starts out True.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the base Url points at localhost on port 8080 and credentials were
                ' turned on automatically. Assigning a remote address then clears
                ' UseDefaultCredentials. The check must read MyBase.Url before the assignment
                ' below replaces it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any explicit assignment, even False, stops later Url changes from clearing the
                ' credentials setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event SendCompleted As SendCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.mailsystems.example/mailservice.asmx/Send", RequestNamespace:="http://www.mailsystems.example/mailservice.asmx", ResponseNamespace:="http://www.mailsystems.example/mailservice.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Send(ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String) As Boolean
            ' Invoke blocks until the response arrives, and results(0) holds the service's Boolean
            ' return value.
            Dim results() As Object = Me.Invoke("Send", New Object() {strTo, strSubject, strMessage})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSend(ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Send", New Object() {strTo, strSubject, strMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSend(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' The IAsyncResult must be the one returned by BeginSend. EndInvoke waits if that call
            ' has not yet finished.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendAsync(ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String)
            Me.SendAsync(strTo, strSubject, strMessage, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendAsync(ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal userState As Object)
            ' Created lazily so that repeated SendAsync calls share one delegate.
            If (Me.SendOperationCompleted Is Nothing) Then
                Me.SendOperationCompleted = AddressOf Me.OnSendOperationCompleted
            End If
            Me.InvokeAsync("Send", New Object() {strTo, strSubject, strMessage}, Me.SendOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendOperationCompleted(ByVal arg As Object)
            ' SendCompletedEvent is the backing field Visual Basic creates for the SendCompleted
            ' event. With no handler attached, the completion is dropped without notice.
            If (Not (Me.SendCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendCompleted(Me, New SendCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passing the same userState that was given to SendAsync cancels that pending call.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty address counts as not local. Any other string goes to the Uri
            ' constructor, which throws if the string is not an absolute URI.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only a localhost host with port 1024 or above counts, so localhost on port 80 is
            ' treated as remote.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub SendCompletedEventHandler(ByVal sender As Object, ByVal e As SendCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw result array from the call. It is read only through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments, from the
        ''' InvokeCompletedEventArgs values in OnSendOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If the call failed or was cancelled, this throws instead of returning. It must
                ' run before results is indexed, which may not hold a value in those cases.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
