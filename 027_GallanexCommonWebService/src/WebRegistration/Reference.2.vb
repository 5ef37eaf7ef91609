' Defines the completion arguments and handler signatures for asynchronous calls made through a
' SOAP web service client in the WebRegistration namespace. Each of the three event-argument
' classes is built from four things when an asynchronous call finishes: the raw result array, any
' exception, a cancellation flag and the caller's user state. A handler declared by one of the
' matching delegates then receives that object as e. Reading Result first rethrows a recorded
' failure or cancellation, and only then returns the first result element as a DataTable, so
' handlers usually check Error and Cancelled before touching it. Option Strict Off permits
' implicit narrowing and late binding in this file, though the casts below are written explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Namespace WebRegistration
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ImpactGetSubscriptionStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the finished call's outputs as untyped objects, and Result reads only index 0. The
        ''' field refers to the same array the constructor was given, so if the creator later
        ''' changes that array's elements, the change shows through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly can create these arguments.
        ''' Passing a non-Nothing exception, or cancelled = True, makes every later Result read
        ''' throw instead of returning data.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores exception, cancelled and userState and exposes them as Error,
            ' Cancelled and UserState. VB requires this MyBase.New call to be the first statement
            ' of the constructor.
            MyBase.New(exception, cancelled, userState)
            ' The array is neither copied nor length-checked, so a Nothing or empty array is
            ' accepted here and fails only later, when Result indexes it.
            Me.results = results
        End Sub
        
        '<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' This throws InvalidOperationException when Cancelled is True, or a
                ' TargetInvocationException wrapping Error when an exception was recorded. A
                ' handler that reaches the return below therefore knows the call completed
                ' normally. Example: if the object was built with a non-Nothing exception and
                ' cancelled = False, this line throws and the cast never runs.
                Me.RaiseExceptionIfNecessary
                ' CType is applied to an element typed Object. A Nothing element yields Nothing,
                ' an element of any other type raises InvalidCastException, and an empty array
                ' raises IndexOutOfRangeException. Any elements after index 0 are ignored.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ImpactGetSubscriptionStatus_TablesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Like the field in the other argument classes, this holds every output as Object. Result
        ''' exposes only the first, so any additional values in the array can't be reached through
        ''' this class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is handed back unchanged through UserState. This lets one handler tell apart
        ''' several concurrent calls that complete with this argument type.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' cancelled = True with exception = Nothing still makes Result throw, because the base
            ' class records the flag separately from the error.
            MyBase.New(exception, cancelled, userState)
            ' The field is assigned only here and never reassigned within this class, so Result
            ' returns the same element on every read.
            Me.results = results
        End Sub
        
        '<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' The check runs on every access rather than once at construction. A handler that
                ' catches the exception and reads Result again therefore gets the exception again,
                ' since Error and Cancelled cannot change.
                Me.RaiseExceptionIfNecessary
                ' Example: with results = {table} and no error, this returns that same DataTable
                ' instance, not a copy, because CType on a reference type only converts the
                ' reference.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ImpactGetSubscriptionStatus_ModulesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The field is private and has no setter, so the constructor is the only way to supply
        ''' results.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' There is no overload, so all four parameters are required. A caller without user state
        ''' passes Nothing for userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Once this call returns, Error, Cancelled and UserState are fixed for the life of the
            ' object; this class adds no way to change them.
            MyBase.New(exception, cancelled, userState)
            ' Construction still succeeds when results is Nothing. The NullReferenceException
            ' appears only at the first Result read that gets past the error and cancellation
            ' check.
            Me.results = results
        End Sub
        
        '<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' A handler that reads Result without first checking e.Error or e.Cancelled must
                ' be ready to catch the exception rethrown here.
                Me.RaiseExceptionIfNecessary
                ' Worked case: results = {Nothing, table2} returns Nothing, because only slot 0 is
                ' read. A handler should therefore test the returned DataTable for Nothing before
                ' reading its rows.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ACTMultiLaunchRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ACTMultiLaunchRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountCreateCompletedEventHandler(ByVal sender As Object, ByVal e As AccountCreateCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountExistsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountExistsCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountNotForResellsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountNotForResellsCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountNotForResellsV8CompletedEventHandler(ByVal sender As Object, ByVal e As AccountNotForResellsV8CompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountSendForgottonPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As AccountSendForgottonPasswordCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountSubscriptionsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountSubscriptionsCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountSubscriptionsV8CompletedEventHandler(ByVal sender As Object, ByVal e As AccountSubscriptionsV8CompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub AccountTypeCompletedEventHandler(ByVal sender As Object, ByVal e As AccountTypeCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ActivememoryManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub CalendarViewPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlus10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub CalendarViewPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlusRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub LanraTix10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub LanraTix6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix6RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub LanraTixGetEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixGetEmailAddressCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub LanraTixRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GallanexToolkit10LiteRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10LiteRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GallanexToolkit10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GallanexToolkit10RunTimeRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RunTimeRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GallanexToolkit10VisualRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10VisualRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub EmailTemplateButtonRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As EmailTemplateButtonRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HomePagePlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As HomePagePlusRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub Impact10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As Impact10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactGetSubscriptionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactGetSubscriptionStatusCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactGetSubscriptionStatus_ModulesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactGetSubscriptionStatus_ModulesCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactGetSubscriptionStatus_TablesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactGetSubscriptionStatus_TablesCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV4RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV4RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV5GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV5GetFingerPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV5RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV5RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV6GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV6GetFingerPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV6RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV7GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetFingerPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV7GetSubscriptionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetSubscriptionStatusCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV7GetWebPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetWebPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV7RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV7RegisterProductWebCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7RegisterProductWebCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetFingerPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatusCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatus_ModulesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatus_TablesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8GetWebPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetWebPrintCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ImpactV8RegisterProductWebCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8RegisterProductWebCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub NetworkVersionRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As NetworkVersionRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub OpportunityListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlus10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub OpportunityListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlusRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ProjectManager10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ProjectManager10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ResearchAssistantRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ResearchAssistantRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub SocialNetworking10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SocialNetworking10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TaskListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlus10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TaskListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlusRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TheAssociator10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociator10RegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TheAssociatorRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociatorRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TheLookupManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheLookupManagerRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UnRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UnRegisterProductv7CompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductv7CompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UnRegisterProductv8CompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductv8CompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getCustomerTotalCompletedEventHandler(ByVal sender As Object, ByVal e As getCustomerTotalCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getInvoiceByInvnoCompletedEventHandler(ByVal sender As Object, ByVal e As getInvoiceByInvnoCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getResellerInvoicesCompletedEventHandler(ByVal sender As Object, ByVal e As getResellerInvoicesCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getResellersTopCompletedEventHandler(ByVal sender As Object, ByVal e As getResellersTopCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getResellersTotalCompletedEventHandler(ByVal sender As Object, ByVal e As getResellersTotalCompletedEventArgs)
    
    '<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub getlastUsedCompletedEventHandler(ByVal sender As Object, ByVal e As getlastUsedCompletedEventArgs)
    
End Namespace
