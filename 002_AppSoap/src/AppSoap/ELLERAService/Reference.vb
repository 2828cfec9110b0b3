Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace AppSoap.ELLERAService
    
    ''' <summary>
    ''' Event data for a finished asynchronous FindExtra call, in the XML Web Services proxy
    ''' pattern. The same shape repeats for every service call below, and only the type of Result
    ''' differs. Regenerating from the service description replaces hand edits to this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FindExtraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 holds the web method's return value, and only that slot is read here.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these objects, passing the call's error and
        ''' cancel state to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the call's error, cancel flag and caller token to AsyncCompletedEventArgs.
            ' That class exposes them as Error, Cancelled and UserState, and
            ' RaiseExceptionIfNecessary checks them before Result touches the array.
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the caller's array rather than a copy. Result reads slot 0, so
            ' an empty array would throw IndexOutOfRangeException and a Nothing array
            ' NullReferenceException once the error checks pass.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' This has to run before the array is read. A failed call then throws
                ' TargetInvocationException with the service error as InnerException, and a
                ' cancelled one throws InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' A Nothing result stays Nothing after the cast, so callers must check for it as
                ' well as for an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub FindExtraCompletedEventHandler(ByVal sender As Object, ByVal e As FindExtraCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub FillExtraCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExportStatsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the other result holders: the call's return value sits at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Reached only through the proxy in this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' When exception is not Nothing, the base class records it and the Boolean Result
            ' getter throws instead of reading the array. Handlers that only want to log the
            ' failure should read Error.
            MyBase.New(exception, cancelled, userState)
            ' Only the reference is stored. On success, slot 0 is expected to hold the boxed
            ' Boolean from the ExportStats reply.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result on a failed or cancelled upload throws instead of returning
                ' False.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, CType turns Nothing into False, so a missing value looks
                ' the same as a real False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ExportStatsCompletedEventHandler(ByVal sender As Object, ByVal e As ExportStatsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SuspendRecCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the service reply unchanged.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Builds the completion record for SuspendRec. The reply array and the three status values
        ''' come from whoever finishes the call, and nothing here checks that the array has a slot
        ''' 0.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' UserState lets a handler match this completion to the call that started it when
            ' several calls are outstanding at once. A non-Nothing exception makes every later
            ' Result read throw.
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as is. Result returns its first element as an untyped
            ' Object.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Object
            Get
                ' Check Error or Cancelled first if the handler must not throw.
                Me.RaiseExceptionIfNecessary
                ' No conversion is done, so callers get the raw deserialized value and must cast
                ' it themselves.
                Return CType(Me.results(0),Object)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub SuspendRecCompletedEventHandler(ByVal sender As Object, ByVal e As SuspendRecCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PubRecCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One-slot reply array filled by the proxy.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for PubRec, built from the reply array plus the error, cancel and
        ''' token values the base class keeps.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Cancelled set to True makes Result throw InvalidOperationException even if the array
            ' holds a value.
            MyBase.New(exception, cancelled, userState)
            ' The reply string sits at index 0. Later changes the caller makes to the same array
            ' would show through Result, because it is not copied.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A failed registration call throws here rather than returning a string.
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through the cast unchanged.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub PubRecCompletedEventHandler(ByVal sender As Object, ByVal e As PubRecCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidatePBSLACompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for ValidatePBSLA, with the same shape as the other string-returning
        ''' holders in this namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The exception recorded here is what RaiseExceptionIfNecessary wraps, so handlers
            ' find the service error under InnerException.
            MyBase.New(exception, cancelled, userState)
            ' Stores the reply array whose first element becomes Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' The string is returned as sent, with no parsing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ValidatePBSLACompletedEventHandler(ByVal sender As Object, ByVal e As ValidatePBSLACompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateSLACompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for ValidateSLA. It differs from the ValidatePBSLA record only in the
        ''' class name, so each event carries its own args type.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Error, Cancelled and UserState come straight from these three arguments.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array by reference. Index 0 is the only slot Result reads.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' The string is passed on without trimming or validation.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ValidateSLACompletedEventHandler(ByVal sender As Object, ByVal e As ValidateSLACompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientIsTerminalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for ClientIsTerminal, carrying a Boolean reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' If exception is set, Result throws before the Boolean cast, so a failed call never
            ' reads as False through Result.
            MyBase.New(exception, cancelled, userState)
            ' Slot 0 should hold the boxed Boolean that the service returned.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws before any value is read if the call failed.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False, so a missing value reads as "not a terminal".
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ClientIsTerminalCompletedEventHandler(ByVal sender As Object, ByVal e As ClientIsTerminalCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientNumberOfDocTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for ClientNumberOfDocTypes, carrying an Integer reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the call's status, and Result consults it on every read, not
            ' just the first.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array. Result converts its first element to Integer.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes 0 under this cast, so 0 cannot tell "none" apart from "no
                ' value".
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ClientNumberOfDocTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ClientNumberOfDocTypesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ClientNumberOfLicenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for ClientNumberOfLicence. It has the same layout as the
        ''' ClientNumberOfDocTypes record, and only the class and event names differ.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes through the failure, cancel and token values so that Error, Cancelled and
            ' UserState reflect this call.
            MyBase.New(exception, cancelled, userState)
            ' Index 0 of the stored array is the count that Result returns.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes 0, the same as a real zero count.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub ClientNumberOfLicenceCompletedEventHandler(ByVal sender As Object, ByVal e As ClientNumberOfLicenceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckConectionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for CheckConection.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' A transport failure arrives here as exception, so Error holds it and Result throws
            ' rather than reporting False.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array. A successful reply's Boolean is at index 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' A network failure throws here rather than returning False, so handlers wanting a
                ' plain Boolean must check Error first.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckConectionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckConectionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for CheckSubscription, carrying an Integer reply whose values are
        ''' defined by the service.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Status values go to the base class, which Result checks before reading the array.
            MyBase.New(exception, cancelled, userState)
            ' Stores the reply array by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes 0, so callers cannot tell a missing value from a real 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSubscriptionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for CheckClient, carrying a Boolean reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' A cancelled call makes Result throw InvalidOperationException, whatever the array
            ' holds.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array whose first element is the Boolean reply.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False, the same as a rejected client.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckClientCompletedEventHandler(ByVal sender As Object, ByVal e As CheckClientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PBCheckClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for PBCheckClient. It has the same Boolean layout as the CheckClient
        ''' record, and the types stay separate so each event's handler signature names its own args
        ''' class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Error, Cancelled and UserState are fixed here and cannot change afterwards.
            MyBase.New(exception, cancelled, userState)
            ' Stores the reply array. Result reads index 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub PBCheckClientCompletedEventHandler(ByVal sender As Object, ByVal e As PBCheckClientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckFeatureCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for CheckFeature, carrying a String reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' A recorded exception makes Result throw TargetInvocationException wrapping it.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array. Its first element may be Nothing, and Result passes that
            ' through.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through unchanged.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckFeatureCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFeatureCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply value is at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Completion record for CheckVersion, carrying a Boolean reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Status values go to the base class, so reading Result on a failed call throws
            ' instead of returning False.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array whose index 0 holds the Boolean reply.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a cancelled or failed call.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckVersionCompletedEventArgs)
    
    ''' <summary>
    ''' The licence web service's proxy. Its address is the application setting
    ''' AppSoap_ELLERAService_bpssupport (My.Settings, app.config), read when the proxy is made.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="bpssupportSoap", [Namespace]:="urn:bpssupport")>  _
    Partial Public Class bpssupport
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            ' Runs the SoapHttpClientProtocol constructor first, so protocol defaults exist before
            ' the address is assigned.
            MyBase.New
            ' Reads the setting once per instance, so a later change to the setting does not reach
            ' proxies already made. Assigning Url on an instance before a call sends that
            ' instance's requests elsewhere.
            Me.Url = Global.My.MySettings.Default.AppSoap_ELLERAService_bpssupport
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/FindExtra", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FindExtra(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As String
            ' Invoke finds this method by the name "FindExtra" and takes the action and namespaces
            ' from its SoapDocumentMethod attribute. It writes the three values, in array order,
            ' as child elements of one wrapped request element, then blocks until the reply
            ' arrives. A SOAP fault surfaces as SoapException and a transport failure as
            ' WebException, so the return below is reached only when a reply was read.
            Dim results() As Object = Me.Invoke("FindExtra", New Object() {inAppName, inRegName, inRegEmail})
            ' Invoke returns the method's return value at index 0, followed by any out parameters,
            ' and this method has none. A Nothing reply stays Nothing after the String cast.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/FillExtra", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub FillExtra(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String)
            ' Has no return value, so the reply array is discarded. The call still blocks and
            ' still throws on a fault, so returning normally means the service answered without
            ' one.
            Me.Invoke("FillExtra", New Object() {inAppName, inRegName, inRegEmail, inLicNumber})
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ExportStats", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExportStats(ByVal inMachine As String, ByVal inUser As String, ByVal inDocType As String, ByVal inFiled As Integer, ByVal inUnfiled As Integer, ByVal inDays As Integer, ByVal inLastUpdated As String, ByVal inTotalContact As Integer, ByVal inTodayFiled As Integer, ByVal inTodayUnfiled As Integer, ByVal inCompany As String, ByVal inProduct As String, ByVal inVersion As String, ByVal inInstallDate As String, ByVal inSpeedPerDoc As String) As Boolean
            ' Sends 15 values, and their order must match the parameter list exactly, because the
            ' serializer pairs array slots with declared parameters by position. Swapping two
            ' Integer counts such as inFiled and inUnfiled would still send, with the numbers
            ' under the wrong elements and no error. The Integer parameters go out as int
            ' elements, the rest as strings.
            Dim results() As Object = Me.Invoke("ExportStats", New Object() {inMachine, inUser, inDocType, inFiled, inUnfiled, inDays, inLastUpdated, inTotalContact, inTodayFiled, inTodayUnfiled, inCompany, inProduct, inVersion, inInstallDate, inSpeedPerDoc})
            ' Under Option Strict Off, a Nothing at index 0 would turn into False here, the same
            ' as a real False reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/SuspendRec", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SuspendRec(ByVal uname As String, ByVal upw As String, ByVal uniqueid As String) As Object
            ' Sends three strings. The declared Object return gives the serializer no specific
            ' type for the reply, so the caller gets whatever object deserialization produced.
            Dim results() As Object = Me.Invoke("SuspendRec", New Object() {uname, upw, uniqueid})
            ' The cast to Object changes nothing, so callers have to test the runtime type before
            ' using the value.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/PubRec", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PubRec(ByVal inUname As String, ByVal inUpwd As String, ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inNOL As String, ByVal inNumOfDocType As String, ByVal inIsTerminal As String, ByVal inType As String, ByVal inVersion As String) As String
            ' Sends eleven values, and all of them are String, so any numeric or yes/no data must
            ' be formatted as text by the caller. The proxy converts nothing. Order matters as in
            ' the other calls: each slot is written under the name of the parameter in the same
            ' position.
            Dim results() As Object = Me.Invoke("PubRec", New Object() {inUname, inUpwd, inAppName, inRegName, inRegEmail, inLicNumber, inNOL, inNumOfDocType, inIsTerminal, inType, inVersion})
            ' Returns the reply string as sent. A Nothing reply stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ValidatePBSLA", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidatePBSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String, ByVal inUniqueId As String) As String
            ' Sends six strings. These are ValidateSLA's five plus inUniqueId at the end, and each
            ' method has its own SOAP action, so the service sees them as separate operations.
            Dim results() As Object = Me.Invoke("ValidatePBSLA", New Object() {inAppName, inRegName, inRegEmail, inLicNumber, inLastUser, inUniqueId})
            ' A Nothing reply passes through the cast unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ValidateSLA", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String) As String
            ' The five arguments have the same order as in ClientIsTerminal,
            ' ClientNumberOfDocTypes and ClientNumberOfLicence. In the wrapped, literal style each
            ' child element is named after its parameter, so this request uses the in-prefixed
            ' names while ClientIsTerminal and ClientNumberOfDocTypes send elements such as
            ' appName and regname.
            Dim results() As Object = Me.Invoke("ValidateSLA", New Object() {inAppName, inRegName, inRegEmail, inLicNumber, inLastUser})
            ' Returns the reply string without change.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ClientIsTerminal", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientIsTerminal(ByVal appName As String, ByVal regname As String, ByVal regemail As String, ByVal licnumber As String, ByVal lastuser As String) As Boolean
            ' The lower-case parameter names here become the element names on the wire, so
            ' renaming them would change the request the service receives even though callers
            ' compile the same.
            Dim results() As Object = Me.Invoke("ClientIsTerminal", New Object() {appName, regname, regemail, licnumber, lastuser})
            ' A Nothing reply would become False under this cast.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ClientNumberOfDocTypes", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientNumberOfDocTypes(ByVal appName As String, ByVal regname As String, ByVal regemail As String, ByVal licnumber As String, ByVal lastuser As String) As Integer
            ' Sends the same five values and element names as ClientIsTerminal, but the reply is
            ' deserialized as Integer because of the declared return type.
            Dim results() As Object = Me.Invoke("ClientNumberOfDocTypes", New Object() {appName, regname, regemail, licnumber, lastuser})
            ' On success, slot 0 holds a boxed Integer, so the cast unboxes it. A Nothing slot
            ' would become 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/ClientNumberOfLicence", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientNumberOfLicence(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String) As Integer
            ' Sends the same five arguments as ValidateSLA, under the same in-prefixed element
            ' names, and expects an Integer back.
            Dim results() As Object = Me.Invoke("ClientNumberOfLicence", New Object() {inAppName, inRegName, inRegEmail, inLicNumber, inLastUser})
            ' Unboxes the Integer count. A missing value would read as 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/CheckConection", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckConection(ByVal inToServer As String) As Boolean
            ' The connection test is itself a web call. When the service cannot be reached, Invoke
            ' throws WebException here rather than returning False.
            Dim results() As Object = Me.Invoke("CheckConection", New Object() {inToServer})
            ' False can therefore come only from a reply that carried False, or from a Nothing
            ' converted by the cast.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/CheckSubscription", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSubscription(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As Integer
            ' Sends the same three arguments as FindExtra and CheckClient, under the same element
            ' names.
            Dim results() As Object = Me.Invoke("CheckSubscription", New Object() {inAppName, inRegName, inRegEmail})
            ' Returns the Integer the service chose. Its meaning is defined on the service side,
            ' and a Nothing slot would show as 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/CheckClient", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckClient(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As Boolean
            ' Sends three strings and expects a Boolean. This is the three-argument counterpart of
            ' PBCheckClient.
            Dim results() As Object = Me.Invoke("CheckClient", New Object() {inAppName, inRegName, inRegEmail})
            ' Unboxes the Boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/PBCheckClient", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PBCheckClient(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicenceNumber As String) As Boolean
            ' The fourth parameter is named inLicenceNumber, so its element name differs from the
            ' inLicNumber element that PubRec, ValidateSLA and others send.
            Dim results() As Object = Me.Invoke("PBCheckClient", New Object() {inAppName, inRegName, inRegEmail, inLicenceNumber})
            ' A Nothing reply would read as False after this cast.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/CheckFeature", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFeature(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicenceNumber As String) As String
            ' Sends the same four element names as PBCheckClient, but the reply is a string rather
            ' than a Boolean.
            Dim results() As Object = Me.Invoke("CheckFeature", New Object() {inAppName, inRegName, inRegEmail, inLicenceNumber})
            ' Returns the string unchanged. Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:bpssupport/CheckVersion", RequestNamespace:="urn:bpssupport", ResponseNamespace:="urn:bpssupport", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckVersion(ByVal inAppName As String) As Boolean
            ' The smallest request in the proxy: one string in a wrapped element, answered with a
            ' Boolean.
            Dim results() As Object = Me.Invoke("CheckVersion", New Object() {inAppName})
            ' Unboxes the Boolean reply. Only a Nothing slot reaching the cast gives a False that
            ' the service did not send.
            Return CType(results(0),Boolean)
        End Function
    End Class
    
End Namespace
