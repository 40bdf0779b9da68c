Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WelreLix.wsEmail
    
    ''' <summary>
    ''' Bundles per-message settings that are sent to the service as one XML object: ten Integer
    ''' members and four String members. XmlSerializer reads and writes only the public read-write
    ''' properties. SerializableAttribute lets the runtime formatters copy the private fields
    ''' directly. A member therefore needs both a field and a matching property to travel by either
    ''' path. XmlTypeAttribute fixes the XML namespace of the type, and the receiving side matches
    ''' elements against that namespace. DebuggerStepThrough makes the debugger step over these
    ''' accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3082"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MailOptions
        
        ''' <summary>
        ''' An Integer field that is never set is still serialized, as 0. The server cannot tell an
        ''' unset option from an explicit 0.
        ''' </summary>
        Private int128Field As Integer
        
        ''' <summary>
        ''' A String field left as Nothing is left out of the XML. An empty string is written as an
        ''' empty element, so the two reach the server differently.
        ''' </summary>
        Private str128KeyField As String
        
        ''' <summary>
        ''' Backs intReadOnceA. Binary formatters record this private field name, not the property
        ''' name, so renaming a field changes the stored form even when the XML stays the same.
        ''' </summary>
        Private intReadOnceAField As Integer
        
        ''' <summary>
        ''' Backs intReadOnceB. Nothing in the class ties the A, B and C values together, so each is
        ''' set and sent on its own.
        ''' </summary>
        Private intReadOnceBField As Integer
        
        ''' <summary>
        ''' Backs intReadOnceC. Like the other Integer fields, it starts at 0 when a MailOptions is
        ''' created with New.
        ''' </summary>
        Private intReadOnceCField As Integer
        
        ''' <summary>
        ''' Backs intFilesAttached. No code here relates this count to any attachment list, and
        ''' negative numbers are stored and sent as they are.
        ''' </summary>
        Private intFilesAttachedField As Integer
        
        ''' <summary>
        ''' Backs intUploadComplete. It can hold any Integer from -2147483648 to 2147483647, with no
        ''' narrowing to a flag range.
        ''' </summary>
        Private intUploadCompleteField As Integer
        
        ''' <summary>
        ''' Backs intViewOnce. The class gives 0 and 1 no special meaning, so whatever number is set
        ''' is what the service receives.
        ''' </summary>
        Private intViewOnceField As Integer
        
        ''' <summary>
        ''' Backs intPostDestruct. It is stored and sent without validation, like the fields above.
        ''' </summary>
        Private intPostDestructField As Integer
        
        ''' <summary>
        ''' Backs intADWarning. It is an unvalidated Integer, written under the property name.
        ''' </summary>
        Private intADWarningField As Integer
        
        ''' <summary>
        ''' Backs intNoForward. All ten Integer members of this class share the same starting value
        ''' of 0.
        ''' </summary>
        Private intNoForwardField As Integer
        
        ''' <summary>
        ''' Backs strHeaderARTF. No length limit, trimming or format check is applied here.
        ''' XmlSerializer escapes characters such as &lt; and &amp; when writing, so the text
        ''' reaches the service intact.
        ''' </summary>
        Private strHeaderARTFField As String
        
        ''' <summary>
        ''' Backs strHeaderBRTF, with the same handling as strHeaderARTF.
        ''' </summary>
        Private strHeaderBRTFField As String
        
        ''' <summary>
        ''' Backs strHeaderCRTF. It starts as Nothing, so it is left out of the XML until a value is
        ''' assigned.
        ''' </summary>
        Private strHeaderCRTFField As String
        
        ''' <summary>
        ''' Property names are the XML element names on the wire. Renaming or retyping any of these
        ''' changes the message format that the service expects.
        ''' </summary>
        Public Property int128() As Integer
            Get
                ' Returns the field as is. No fallback value is supplied, so an option never set
                ' reads 0.
                Return Me.int128Field
            End Get
            Set
                ' The setter accepts any Integer and raises no change notification, so no other
                ' object is told when an option changes.
                Me.int128Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer only handles properties that have both a public getter and a public
        ''' setter. Removing this setter would silently drop str128Key from the message, with no
        ''' compile error.
        ''' </summary>
        Public Property str128Key() As String
            Get
                Return Me.str128KeyField
            End Get
            Set
                ' Stores the reference as given. The string is not trimmed or otherwise altered.
                Me.str128KeyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' There is no XmlElementAttribute, so the element name is the property name exactly, case
        ''' included. The spelling here must match what the service reads.
        ''' </summary>
        Public Property intReadOnceA() As Integer
            Get
                Return Me.intReadOnceAField
            End Get
            Set
                ' Stores the value directly. Setting intReadOnceA leaves intReadOnceB and
                ' intReadOnceC unchanged.
                Me.intReadOnceAField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of intReadOnceA and intReadOnceC, with the same default and serialization
        ''' rules.
        ''' </summary>
        Public Property intReadOnceB() As Integer
            Get
                Return Me.intReadOnceBField
            End Get
            Set
                Me.intReadOnceBField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The third ReadOnce value, handled the same way as the first two.
        ''' </summary>
        Public Property intReadOnceC() As Integer
            Get
                Return Me.intReadOnceCField
            End Get
            Set
                Me.intReadOnceCField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Whatever count is set here is sent as is. Nothing recounts files when the message is
        ''' built.
        ''' </summary>
        Public Property intFilesAttached() As Integer
            Get
                Return Me.intFilesAttachedField
            End Get
            Set
                Me.intFilesAttachedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read and written like the other Integer options. No rule in this class links it to
        ''' intFilesAttached.
        ''' </summary>
        Public Property intUploadComplete() As Integer
            Get
                Return Me.intUploadCompleteField
            End Get
            Set
                Me.intUploadCompleteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set and read with no side effects, like every accessor in MailOptions.
        ''' </summary>
        Public Property intViewOnce() As Integer
            Get
                Return Me.intViewOnceField
            End Get
            Set
                Me.intViewOnceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through to intPostDestructField.
        ''' </summary>
        Public Property intPostDestruct() As Integer
            Get
                Return Me.intPostDestructField
            End Get
            Set
                Me.intPostDestructField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through to intADWarningField.
        ''' </summary>
        Public Property intADWarning() As Integer
            Get
                Return Me.intADWarningField
            End Get
            Set
                Me.intADWarningField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through to intNoForwardField.
        ''' </summary>
        Public Property intNoForward() As Integer
            Get
                Return Me.intNoForwardField
            End Get
            Set
                Me.intNoForwardField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The first of three parallel header strings. The class treats A, B and C alike, and
        ''' nothing checks whether the text follows any format.
        ''' </summary>
        Public Property strHeaderARTF() As String
            Get
                Return Me.strHeaderARTFField
            End Get
            Set
                Me.strHeaderARTFField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The second header string, independent of the other two.
        ''' </summary>
        Public Property strHeaderBRTF() As String
            Get
                Return Me.strHeaderBRTFField
            End Get
            Set
                Me.strHeaderBRTFField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The third header string and the last member of MailOptions.
        ''' </summary>
        Public Property strHeaderCRTF() As String
            Get
                Return Me.strHeaderCRTFField
            End Get
            Set
                Me.strHeaderCRTFField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One folder record exchanged with the service. The same rules as MailOptions apply: property
    ''' names are element names, and a Nothing string is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3082"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Folders
        
        ''' <summary>
        ''' Backs strFolderName. No rule here forbids empty or duplicate names, so two Folders
        ''' objects with the same name are sent as two records.
        ''' </summary>
        Private strFolderNameField As String
        
        ''' <summary>
        ''' Backs strParentFolder. The parent is a plain string, not a reference to another Folders
        ''' object. Nothing here checks that the parent exists or that names do not form a loop.
        ''' </summary>
        Private strParentFolderField As String
        
        ''' <summary>
        ''' Backs intLocation. It is stored and sent without a range check.
        ''' </summary>
        Private intLocationField As Integer
        
        ''' <summary>
        ''' On the wire, the element name is strFolderName exactly.
        ''' </summary>
        Public Property strFolderName() As String
            Get
                Return Me.strFolderNameField
            End Get
            Set
                ' No trimming or case change happens here, so the service gets the string as
                ' stored.
                Me.strFolderNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like strFolderName, this property must keep both accessors to stay in the XML.
        ''' </summary>
        Public Property strParentFolder() As String
            Get
                Return Me.strParentFolderField
            End Get
            Set
                ' Stores the given reference without comparing it to strFolderName, so a folder
                ' can name itself as its own parent.
                Me.strParentFolderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This defaults to 0 when never assigned, and that 0 is serialized like any other value.
        ''' </summary>
        Public Property intLocation() As Integer
            Get
                ' Returns the stored Integer, or 0 if it was never set.
                Return Me.intLocationField
            End Get
            Set
                ' Accepts any Integer, negative values included.
                Me.intLocationField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Account data sent to the service. Each property travels as element text under its own name,
    ''' with no change made by this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3082"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class AddUser
        
        ''' <summary>
        ''' Backs strUserName. No check for empty, duplicate or over-long names happens in this
        ''' class.
        ''' </summary>
        Private strUserNameField As String
        
        ''' <summary>
        ''' Backs strUserPassword. Like every other member of AddUser, it is a plain field, so both
        ''' serializers include it.
        ''' </summary>
        Private strUserPasswordField As String
        
        ''' <summary>
        ''' Backs strFullName. Nothing leaves the element out, while an empty string sends an empty
        ''' element.
        ''' </summary>
        Private strFullNameField As String
        
        ''' <summary>
        ''' Backs intUserType. No enumeration limits it, so any Integer is accepted, and the value
        ''' defaults to 0.
        ''' </summary>
        Private intUserTypeField As Integer
        
        ''' <summary>
        ''' Backs intStatus, also an unchecked Integer that defaults to 0.
        ''' </summary>
        Private intStatusField As Integer
        
        ''' <summary>
        ''' Renaming a property here renames the XML element, which breaks the contract with the
        ''' service.
        ''' </summary>
        Public Property strUserName() As String
            Get
                Return Me.strUserNameField
            End Get
            Set
                ' Stores the value without validation. Any check on user names must happen before
                ' this object is sent.
                Me.strUserNameField = value
            End Set
        End Property
        
        Public Property strUserPassword() As String
            Get
                Return Me.strUserPasswordField
            End Get
            Set
                Me.strUserPasswordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as a read-write pair so that XmlSerializer includes it.
        ''' </summary>
        Public Property strFullName() As String
            Get
                Return Me.strFullNameField
            End Get
            Set
                Me.strFullNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A caller that never sets this sends 0, and the service receives that 0 as a real value.
        ''' </summary>
        Public Property intUserType() As Integer
            Get
                Return Me.intUserTypeField
            End Get
            Set
                Me.intUserTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same default-0 behavior as intUserType. The two values are not checked against each
        ''' other.
        ''' </summary>
        Public Property intStatus() As Integer
            Get
                Return Me.intStatusField
            End Get
            Set
                Me.intStatusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous RetrieveDebugFileSize call. Every CompletedEventArgs
    ''' class below follows this same pattern: check Error and Cancelled first, then read Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveDebugFileSizeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values in order. Only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The array reference is kept as
        ''' passed, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores exception, cancelled and userState. These drive the check in
            ' Result.
            MyBase.New(exception, cancelled, userState)
            ' Result reads index 0 on every call instead of caching a value, so each read repeats
            ' the error check and the conversion.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The conversion follows Visual Basic rules. A boxed Long 42 gives 42, and the String "42"
        ''' gives 42. A Double 2.5 rounds to even and gives 2. A number above 2147483647 raises
        ''' OverflowException.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' This must run before results is indexed. It throws if the call failed (Error
                ' set) or was cancelled. On failure the results array may hold nothing usable, so
                ' reading index 0 first could fail with an unrelated error.
                Me.RaiseExceptionIfNecessary
                ' CType turns Nothing into 0 here. A value of a non-numeric type raises
                ' InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous RetrieveMail call, with a DataSet result instead of a
    ''' value type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Assigned once by the constructor and never reassigned afterward.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing here checks that results holds at least one element. A Nothing or empty array
        ''' fails only when Result is read, with NullReferenceException or IndexOutOfRangeException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires the base constructor call to be the first statement in the
            ' constructor.
            MyBase.New(exception, cancelled, userState)
            ' Kept for Result, the only member in this class that reads it.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read Result only after checking Error and Cancelled, or catch the exception it can
        ''' throw.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' When Error is set, this throws a TargetInvocationException whose InnerException
                ' is that Error, so a catch block must unwrap it to see the underlying failure.
                ' When only Cancelled is set, it throws InvalidOperationException instead.
                Me.RaiseExceptionIfNecessary
                ' A Nothing reply passes through as Nothing, so callers must test for it before
                ' reading tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the outcome of RetrieveMailBoxCounts as a single Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveMailBoxCountsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 is read. Any further elements in the array are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Takes the reply array first, then the three values that the base class keeps.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only, with no setter, so a handler cannot replace the reply value.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before the cast when the call failed or was cancelled, so any 0 returned
                ' by Result comes from a call that completed.
                Me.RaiseExceptionIfNecessary
                ' As with the other Integer results, a missing value reads as 0, which cannot be
                ' told apart from a real count of 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of UpdateFileCount, returned as an Integer under the same conversion rules as the
    ''' other Integer results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateFileCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Passes exception, cancelled and userState to the base class, which exposes them as
        ''' Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A String reply such as "3" still converts to 3. Text that is not a number raises
        ''' InvalidCastException after the error check has passed.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing value reads as 0 here too.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveUnread, delivered as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveUnreadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same constructor shape as the other completion classes in this file. Only the type that
        ''' Result casts to differs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' CType to a class type converts nothing. It succeeds for a DataSet or Nothing and raises
        ''' InvalidCastException for any other object.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' UserState, set through the constructor, stays readable in the handler even when
                ' this line throws.
                Me.RaiseExceptionIfNecessary
                ' This may return Nothing. Callers must check before use.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of ChangePassword, reduced to a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ChangePasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The userState passed in comes back unchanged through UserState, which lets a handler
        ''' tell overlapping calls apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Under Visual Basic conversion, a boxed Integer 0 gives False and any other number gives
        ''' True. The String "True" gives True. Text that is neither raises InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType turns Nothing into False. A missing reply therefore looks the same as a
                ' false reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveMasterAcct as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveMasterAcctCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the DataSet object itself, not a copy. Changes a handler makes to its tables are
        ''' seen by any other code holding the same reference.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This can be Nothing, like the other DataSet results.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of SetMsgStatus as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetMsgStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Follows the Boolean conversion rules described for
        ''' ChangePasswordCompletedEventArgs.Result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False, the same as the other Boolean results.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of UpdateFileStatus as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateFileStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A reply of 0 and a missing reply both give False here.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of UpdateMessage as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Any nonzero numeric reply converts to True.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveUsers as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Any reply object that is not a DataSet raises InvalidCastException here rather than
        ''' being converted.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This can be Nothing, which callers must handle.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of GetUserCount as an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A reply of "12" as text gives 12, and a Double 12.5 rounds to even and gives 12.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing value reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of NewAddUser as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class NewAddUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Cancelled and failed calls throw before the conversion, so a False read here comes from
        ''' a completed call.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False, so a missing reply looks like a failed add.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of AssignAttachment. This is the only completion class in this file whose Result is
    ''' typed Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AssignAttachmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as Object: the reply element is handed back without conversion.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                ' Error and Cancelled are still checked here, even though no cast follows.
                Me.RaiseExceptionIfNecessary
                ' There is no cast, so a Nothing or any other value reaches the caller unchanged.
                ' Any conversion is up to the caller.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveFolders as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveFoldersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing reply passes through as Nothing, and any non-DataSet object raises
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of GetVersionMobile as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVersionMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A reply that is not a String is converted to text. A boxed Integer 5 becomes "5", and
        ''' True becomes "True".
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A String result stays Nothing when the reply carries none. Unlike the value-type
                ' results, it does not become an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of CheckUploads as an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckUploadsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Conversion follows the Integer rules shown in
        ''' RetrieveDebugFileSizeCompletedEventArgs.Result, overflow included.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing value reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveUploadMaster as an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveUploadMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A reply outside the Integer range raises OverflowException, not a truncated value.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing value reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of UpdateFolders as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateFoldersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The DataSet that a handler receives is the one held in results, so reading Result twice
        ''' gives the same object.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This can be Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveFileNames as an array of strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveFileNamesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The array is returned as held in results, so changes a caller makes to it are visible to
        ''' later reads of Result.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                ' The cast that follows needs a real String array. An Object array raises
                ' InvalidCastException, even one holding only strings.
                Me.RaiseExceptionIfNecessary
                ' This may be Nothing rather than an empty array. Test it before taking Length or
                ' looping over it.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of RetrieveCompanyID as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveCompanyIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A numeric reply converts to its text form. A Boolean reply converts to "True" or
        ''' "False".
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' This stays Nothing when absent. It does not become an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of SendExternalMail as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendExternalMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A numeric reply gives True for any nonzero value and False for 0.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of UpdateMsgStatus as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateMsgStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Text other than a Boolean word or a number raises InvalidCastException here.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Any Sub that takes an Object and a RetrieveDebugFileSizeCompletedEventArgs matches this
    ''' signature. The sender is typed Object, so a handler must cast it to reach the object that
    ''' raised the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveDebugFileSizeCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveDebugFileSizeCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveMail completion. When several handlers are combined, they run
    ''' in order with the same e, and an exception in one stops the rest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveMailCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveMailCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveMailBoxCounts completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveMailBoxCountsCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveMailBoxCountsCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateFileCount completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateFileCountCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateFileCountCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveUnread completion. All combined handlers receive the same
    ''' DataSet through e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveUnreadCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveUnreadCompletedEventArgs)
    
    ''' <summary>
    ''' Declared before its argument class. The order of declarations within a namespace does not
    ''' matter in Visual Basic.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub VerifyLoginCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyLoginCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of VerifyLogin as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class VerifyLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply array for Result. Error, Cancelled and UserState live in the base
        ''' class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only, so handlers cannot alter the reply for later handlers.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing reply converts to False and cannot be told apart from a False reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for ChangePassword completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub ChangePasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangePasswordCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveMasterAcct completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveMasterAcctCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveMasterAcctCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for SetMsgStatus completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub SetMsgStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SetMsgStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateFileStatus completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateFileStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateFileStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateMessage completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateMessageCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMessageCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveUsers completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveUsersCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveUsersCompletedEventArgs)
    
    ''' <summary>
    ''' Declared before SendMailCompletedEventArgs, which is valid for the same reason as
    ''' VerifyLoginCompletedEventHandler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub SendMailCompletedEventHandler(ByVal sender As Object, ByVal e As SendMailCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of SendMail, returned as an Integer rather than the Boolean used by
    ''' SendExternalMail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only Integer result with the usual error check first.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing reply reads as 0. A Double reply such as 3.5 rounds to even and gives
                ' 4.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for GetUserCount completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetUserCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCountCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for NewAddUser completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub NewAddUserCompletedEventHandler(ByVal sender As Object, ByVal e As NewAddUserCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for AssignAttachment completion. Its e.Result is an untyped Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub AssignAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As AssignAttachmentCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateUser completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateUserCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateUserCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of UpdateUser as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A missing reply and a False reply both read as False. A nonzero number reads as
                ' True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for DeleteUser completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub DeleteUserCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteUserCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of DeleteUser as a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Cancelled or failed calls throw before this conversion. A False here therefore
                ' comes from a completed call.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for GetUserInfo completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of GetUserInfo as a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when the reply carries none. Any other non-DataSet object raises
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for RetrieveFolders completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveFoldersCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveFoldersCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for GetVersion completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of GetVersion as a String. It has the same shape as
    ''' GetVersionMobileCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Stays Nothing when the reply has no value. A non-string reply is converted to
                ' its text form.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for GetVersionMobile completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetVersionMobileCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionMobileCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for CheckUploads completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckUploadsCompletedEventHandler(ByVal sender As Object, ByVal e As CheckUploadsCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveUploadMaster completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveUploadMasterCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveUploadMasterCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateFolders completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateFoldersCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateFoldersCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveTerrorAlert completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveTerrorAlertCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveTerrorAlertCompletedEventArgs)
    
    ''' <summary>
    ''' Outcome of RetrieveTerrorAlert as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetrieveTerrorAlertCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through as Nothing, while a boxed number becomes its text, for
                ' example 7 becomes "7".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for RetrieveFileNames completion. A handler should test e.Result for
    ''' Nothing before looping over it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveFileNamesCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveFileNamesCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for RetrieveCompanyID completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RetrieveCompanyIDCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveCompanyIDCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for SendExternalMail completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub SendExternalMailCompletedEventHandler(ByVal sender As Object, ByVal e As SendExternalMailCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for UpdateMsgStatus completion, the last delegate in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub UpdateMsgStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMsgStatusCompletedEventArgs)
    
End Namespace
