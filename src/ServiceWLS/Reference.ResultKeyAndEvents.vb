' Defines the data shapes used when a set of remote web service operations is called
' asynchronously. ResultKey is a plain data holder that XmlSerializer fills from, or writes to,
' XML in the namespace set by its XmlType attribute, with one private field behind each public
' property. Each CompletedEventArgs class wraps the object array delivered when an asynchronous
' call finishes, together with the error, cancellation flag and user state handed to
' AsyncCompletedEventArgs. Its Result property first rethrows any failure or cancellation and only
' then converts the first array element to the operation's return type. The delegates give the
' typed signatures that completion handlers must match to receive those arguments. Option Strict
' Off permits late binding and implicit narrowing conversions in this file, though every
' conversion shown here is written out with CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceWLS
    
    ''' <summary>
    ''' Serializable allows runtime serialization of instances, DebuggerStepThrough makes the
    ''' debugger step over the trivial accessors, and DesignerCategory "code" keeps the designer
    ''' from opening the class. No property carries an XmlElement attribute, so each XML element
    ''' name equals its property name. Renaming a property therefore stops it from matching incoming
    ''' XML without any error, and the field simply keeps its default value.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sytavan.it/")>  _
    Public Class ResultKey
        
        ''' <summary>
        ''' Integer fields default to 0, so a reply that omits this element cannot be told apart
        ''' from one that sends 0.
        ''' </summary>
        Private stateField As Integer
        
        ''' <summary>
        ''' String fields start as Nothing and stay Nothing when their element is absent from the
        ''' XML, so code reading these properties must handle Nothing as well as empty strings.
        ''' </summary>
        Private actkeyField As String
        
        Private matricolaField As String
        
        Private prodottoField As String
        
        Private tipoChiaveField As String
        
        Private altreOpzioniField As String
        
        Private cittaLicField As String
        
        Private cittaRivField As String
        
        Private emailRivField As String
        
        Private indirRivField As String
        
        ''' <summary>
        ''' Each member of this group is stored as one string. This class does no parsing, splitting
        ''' or validation, so any format the values follow is enforced only by the code that reads
        ''' them.
        ''' </summary>
        Private moduliField As String
        
        Private moduliExtField As String
        
        Private moduliSupField As String
        
        Private moduliSupExtField As String
        
        Private moduliPtnField As String
        
        Private moduliPtnExtField As String
        
        Private moduliSup2Field As String
        
        Private moduliSup2ExtField As String
        
        Private multikeyField As String
        
        Private nomeLicField As String
        
        Private nomeRivField As String
        
        Private partitaIvaField As String
        
        Private telRivField As String
        
        Private webRivField As String
        
        Private messageField As String
        
        Private messageShowField As String
        
        Private mailSendField As String
        
        ''' <summary>
        ''' These are declared as String, so callers must compare them against the exact text sent
        ''' in the XML; a missing element gives Nothing, not a Boolean False.
        ''' </summary>
        Private keyDisdettataField As String
        
        Private assistenzaBloccataField As String
        
        Private fornituraBloccataField As String
        
        ''' <summary>
        ''' Date is a value type, so when the element is missing this field keeps Date.MinValue
        ''' rather than Nothing; test for that value before treating it as a real date.
        ''' </summary>
        Private dataScadenzaField As Date
        
        ''' <summary>
        ''' DataTable implements IXmlSerializable, so the serializer reads and writes its schema and
        ''' rows as embedded XML instead of mapping its members one by one. The field stays Nothing
        ''' when the element is absent.
        ''' </summary>
        Private datiLiveUpdateField As System.Data.DataTable
        
        Private itemAcquistatiField As String
        
        Private macroAcquistatiField As String
        
        Private tipoKeyField As String
        
        ''' <summary>
        ''' Like State, this Integer reads as 0 when the element is not sent.
        ''' </summary>
        Private releaseField As Integer
        
        ''' <summary>
        ''' Public get and set are both required because XmlSerializer maps only public read-write
        ''' properties. On output it writes them in declaration order, so reordering or removing
        ''' properties changes the XML that is produced.
        ''' </summary>
        Public Property State() As Integer
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property Actkey() As String
            Get
                Return Me.actkeyField
            End Get
            Set
                Me.actkeyField = value
            End Set
        End Property
        
        Public Property Matricola() As String
            Get
                Return Me.matricolaField
            End Get
            Set
                Me.matricolaField = value
            End Set
        End Property
        
        Public Property Prodotto() As String
            Get
                Return Me.prodottoField
            End Get
            Set
                Me.prodottoField = value
            End Set
        End Property
        
        Public Property TipoChiave() As String
            Get
                Return Me.tipoChiaveField
            End Get
            Set
                Me.tipoChiaveField = value
            End Set
        End Property
        
        Public Property AltreOpzioni() As String
            Get
                Return Me.altreOpzioniField
            End Get
            Set
                Me.altreOpzioniField = value
            End Set
        End Property
        
        Public Property CittaLic() As String
            Get
                Return Me.cittaLicField
            End Get
            Set
                Me.cittaLicField = value
            End Set
        End Property
        
        Public Property CittaRiv() As String
            Get
                Return Me.cittaRivField
            End Get
            Set
                Me.cittaRivField = value
            End Set
        End Property
        
        Public Property EmailRiv() As String
            Get
                Return Me.emailRivField
            End Get
            Set
                Me.emailRivField = value
            End Set
        End Property
        
        Public Property IndirRiv() As String
            Get
                Return Me.indirRivField
            End Get
            Set
                Me.indirRivField = value
            End Set
        End Property
        
        Public Property Moduli() As String
            Get
                Return Me.moduliField
            End Get
            Set
                Me.moduliField = value
            End Set
        End Property
        
        Public Property ModuliExt() As String
            Get
                Return Me.moduliExtField
            End Get
            Set
                Me.moduliExtField = value
            End Set
        End Property
        
        Public Property ModuliSup() As String
            Get
                Return Me.moduliSupField
            End Get
            Set
                Me.moduliSupField = value
            End Set
        End Property
        
        Public Property ModuliSupExt() As String
            Get
                Return Me.moduliSupExtField
            End Get
            Set
                Me.moduliSupExtField = value
            End Set
        End Property
        
        Public Property ModuliPtn() As String
            Get
                Return Me.moduliPtnField
            End Get
            Set
                Me.moduliPtnField = value
            End Set
        End Property
        
        Public Property ModuliPtnExt() As String
            Get
                Return Me.moduliPtnExtField
            End Get
            Set
                Me.moduliPtnExtField = value
            End Set
        End Property
        
        Public Property ModuliSup2() As String
            Get
                Return Me.moduliSup2Field
            End Get
            Set
                Me.moduliSup2Field = value
            End Set
        End Property
        
        Public Property ModuliSup2Ext() As String
            Get
                Return Me.moduliSup2ExtField
            End Get
            Set
                Me.moduliSup2ExtField = value
            End Set
        End Property
        
        Public Property Multikey() As String
            Get
                Return Me.multikeyField
            End Get
            Set
                Me.multikeyField = value
            End Set
        End Property
        
        Public Property NomeLic() As String
            Get
                Return Me.nomeLicField
            End Get
            Set
                Me.nomeLicField = value
            End Set
        End Property
        
        Public Property NomeRiv() As String
            Get
                Return Me.nomeRivField
            End Get
            Set
                Me.nomeRivField = value
            End Set
        End Property
        
        Public Property PartitaIva() As String
            Get
                Return Me.partitaIvaField
            End Get
            Set
                Me.partitaIvaField = value
            End Set
        End Property
        
        Public Property TelRiv() As String
            Get
                Return Me.telRivField
            End Get
            Set
                Me.telRivField = value
            End Set
        End Property
        
        Public Property WebRiv() As String
            Get
                Return Me.webRivField
            End Get
            Set
                Me.webRivField = value
            End Set
        End Property
        
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        Public Property MessageShow() As String
            Get
                Return Me.messageShowField
            End Get
            Set
                Me.messageShowField = value
            End Set
        End Property
        
        Public Property MailSend() As String
            Get
                Return Me.mailSendField
            End Get
            Set
                Me.mailSendField = value
            End Set
        End Property
        
        Public Property KeyDisdettata() As String
            Get
                Return Me.keyDisdettataField
            End Get
            Set
                Me.keyDisdettataField = value
            End Set
        End Property
        
        Public Property AssistenzaBloccata() As String
            Get
                Return Me.assistenzaBloccataField
            End Get
            Set
                Me.assistenzaBloccataField = value
            End Set
        End Property
        
        Public Property FornituraBloccata() As String
            Get
                Return Me.fornituraBloccataField
            End Get
            Set
                Me.fornituraBloccataField = value
            End Set
        End Property
        
        Public Property DataScadenza() As Date
            Get
                Return Me.dataScadenzaField
            End Get
            Set
                Me.dataScadenzaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the table held in the field, not a copy of its rows. DataTable is a
        ''' reference type, so changes made to rows through this property are seen by every holder
        ''' of this ResultKey.
        ''' </summary>
        Public Property DatiLiveUpdate() As System.Data.DataTable
            Get
                Return Me.datiLiveUpdateField
            End Get
            Set
                Me.datiLiveUpdateField = value
            End Set
        End Property
        
        Public Property ItemAcquistati() As String
            Get
                Return Me.itemAcquistatiField
            End Get
            Set
                Me.itemAcquistatiField = value
            End Set
        End Property
        
        Public Property MacroAcquistati() As String
            Get
                Return Me.macroAcquistatiField
            End Get
            Set
                Me.macroAcquistatiField = value
            End Set
        End Property
        
        Public Property TipoKey() As String
            Get
                Return Me.tipoKeyField
            End Get
            Set
                Me.tipoKeyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the last member in declaration order, so it is the last element written when the
        ''' object is serialized.
        ''' </summary>
        Public Property Release() As Integer
            Get
                Return Me.releaseField
            End Get
            Set
                Me.releaseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of one asynchronous request whose reply is a ResultKey. The constructor
    ''' is Friend, so only code in the same assembly can create these arguments; handlers only read
    ''' them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestKeyDemoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply values in the order the call delivered them; Result reads only element 0, and any
        ''' later elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Exception, cancelled and userState go to the base class, where RaiseExceptionIfNecessary
        ''' checks them later. The array is stored as given, with no check on its length or
        ''' contents.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResultKey
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException that wraps Error
                ' when the call failed, or an InvalidOperationException when it was cancelled.
                ' Because of this, Result never returns a value from a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' CType to a class type gives Nothing when element 0 is Nothing and throws
                ' InvalidCastException for any other type. An empty array throws
                ' IndexOutOfRangeException, and a Nothing array throws NullReferenceException.
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as the other ResultKey completion arguments, used for the Buy request. Handlers
    ''' that test Error and Cancelled before reading Result avoid the exception the getter would
    ''' throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestBuyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read repeats the check and the conversion and returns the same stored object, so
        ''' the fields a handler changes on it are visible to later reads.
        ''' </summary>
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Unlike most other completion arguments here, the reply for this request is an Integer, not a
    ''' ResultKey.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestToolCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The property type is a value type, so a handler always gets a number and never Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Integer is unboxed. If element 0 is Nothing, CType returns 0, so a
                ' missing value looks the same as a real zero. A non-numeric string would throw
                ' InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the Activate request. The ResultKey it returns can hold Nothing in
    ''' any string field, so handlers should check each field they use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestActivateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The error check runs first. A handler that catches TargetInvocationException gets the
        ''' original failure from its InnerException.
        ''' </summary>
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the UseKey request, with the same construction and Result checks as
    ''' the other ResultKey classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestUseKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Example: for a call that completed with Error set, reading Result throws before
        ''' results(0) is touched, so a Nothing array never causes an index error in that case.
        ''' </summary>
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the RevokeCancel request. Reading Result when Cancelled is True
    ''' throws InvalidOperationException even if the results array holds a value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestRevokeCancelCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the Check request. Its Result is a ResultKey, like the Check2
    ''' arguments below, but the two are separate types with separate handler delegates.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' UserState on the base class is what separates overlapping Check calls, because the
        ''' ResultKey itself holds no request identifier.
        ''' </summary>
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the Check2 request, with the same checks and conversion as Check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestCheck2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the LiveUpdateGet request. The returned ResultKey carries its
    ''' DatiLiveUpdate table together with every other field, because all of them arrive in one
    ''' deserialized object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SOLNONEXRequestLiveUpdateGetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Any DataTable inside the result has already been deserialized when the object is placed
        ''' in the array, so this getter only checks and converts.
        ''' </summary>
        Public ReadOnly Property Result() As ResultKey
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultKey)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handlers receive the raising object as sender and the typed arguments as e. Reading e.Result
    ''' inside a handler rethrows the call's error, so check e.Error first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestKeyDemoCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestKeyDemoCompletedEventArgs)
    
    ''' <summary>
    ''' A handler for the Buy request must take SOLNONEXRequestBuyCompletedEventArgs exactly. A
    ''' method written for another request's arguments does not match this delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestBuyCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestBuyCompletedEventArgs)
    
    ''' <summary>
    ''' The Tool handler receives an Integer result through its arguments class instead of a
    ''' ResultKey.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestToolCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestToolCompletedEventArgs)
    
    ''' <summary>
    ''' Signature for Activate completion handlers. Each request has its own delegate type, so one
    ''' handler method cannot serve two requests unless it is written for each arguments type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestActivateCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestActivateCompletedEventArgs)
    
    ''' <summary>
    ''' Signature for UseKey completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestUseKeyCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestUseKeyCompletedEventArgs)
    
    ''' <summary>
    ''' Signature for RevokeCancel completion handlers. Check e.Cancelled before reading e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestRevokeCancelCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestRevokeCancelCompletedEventArgs)
    
    ''' <summary>
    ''' Signature for Check completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestCheckCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestCheckCompletedEventArgs)
    
    ''' <summary>
    ''' Signature for Check2 completion handlers, kept separate from Check even though both deliver
    ''' a ResultKey.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestCheck2CompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestCheck2CompletedEventArgs)
    
    ''' <summary>
    ''' Signature for LiveUpdateGet completion handlers. e.Result.DatiLiveUpdate may still be
    ''' Nothing when the reply had no table element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SOLNONEXRequestLiveUpdateGetCompletedEventHandler(ByVal sender As Object, ByVal e As SOLNONEXRequestLiveUpdateGetCompletedEventArgs)
    
End Namespace
