' Wraps nine remote SOAP operations as methods of one client class, each offered as a blocking
' call and as an event-based asynchronous call. A blocking call packs its arguments into an object
' array in declared order, passes it with the operation name to the base class's Invoke, and casts
' the first returned value. An asynchronous call creates its operation's callback on first use and
' starts InvokeAsync with that callback and the caller's state. On completion the callback turns
' the base class's InvokeCompletedEventArgs into the operation's own event arguments and raises
' its Completed event. The endpoint address comes from application settings, and a shared flag
' links Url and UseDefaultCredentials: a localhost endpoint on a high port switches default
' credentials on, and moving the address elsewhere switches them off again unless the caller chose
' them.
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
    ''' The binding attribute names the SOAP binding these methods belong to. DebuggerStepThrough
    ''' makes the debugger step over these members instead of into them. DesignerCategory "code"
    ''' makes the designer open the class as code rather than as a component surface. Inheriting
    ''' SoapHttpClientProtocol supplies the HTTP transport, XML serialization and the Invoke,
    ''' InvokeAsync and CancelAsync machinery that every method below depends on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WLServiceSoap", [Namespace]:="http://www.licensing.example/")>  _
    Public Class WLService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has its own completion delegate field. It stays Nothing until that
        ''' operation's first asynchronous call, which fills it, and later calls reuse the same
        ''' delegate.
        ''' </summary>
        Private SOLNONEXRequestKeyDemoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestBuyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestToolOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestActivateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestUseKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestRevokeCancelOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestCheck2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SOLNONEXRequestLiveUpdateGetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials reflects a deliberate choice (True) or was
        ''' switched on automatically for a local endpoint (False). The Url setter only overrides
        ''' credentials while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The order of steps matters: Url is assigned first so the local-endpoint test can read
        ''' it, and the flag is written last so it is not overwritten by the property setter.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter below. At this point MyBase.Url has not been
            ' set, so the local-endpoint test on the old address returns False and the setter only
            ' stores the value.
            Me.Url = Global.IXRETRA.My.MySettings.Default.IXRETRA_ServiceWLS_WLService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed property sets useDefaultCredentialsSetExplicitly to
                ' True as a side effect. The next step therefore has to reset it to mark the
                ' choice as automatic.
                Me.UseDefaultCredentials = true
                ' With the flag False, a later Url change to a non-local address will switch
                ' default credentials back off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting address, credentials count as chosen, so later Url
                ' changes never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property only when the object is used through this class's type.
        ''' Code holding a base-typed reference sets MyBase.Url directly and skips the credential
        ''' adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. The current address is local, credentials were
                ' turned on automatically, and the new address is not local. For example, moving
                ' from host localhost on port 8080 to any other host clears default credentials,
                ' while moving between two localhost high ports leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit-choice flag stays False.
                    ' Moving from a non-local address back to a local one does not switch
                    ' credentials on again, because only this branch ever changes them here.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored after the old one has been examined. Swapping these
                ' steps would make the first test read the new value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property counts as deliberate, even assigning the value it
        ''' already has. From then on the Url setter leaves credentials alone.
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
        ''' Each asynchronous operation has its own event. A handler attached here only sees
        ''' completions of SOLNONEXRequestKeyDemoAsync, not of the blocking call.
        ''' </summary>
        Public Event SOLNONEXRequestKeyDemoCompleted As SOLNONEXRequestKeyDemoCompletedEventHandler
        
        Public Event SOLNONEXRequestBuyCompleted As SOLNONEXRequestBuyCompletedEventHandler
        
        Public Event SOLNONEXRequestToolCompleted As SOLNONEXRequestToolCompletedEventHandler
        
        Public Event SOLNONEXRequestActivateCompleted As SOLNONEXRequestActivateCompletedEventHandler
        
        Public Event SOLNONEXRequestUseKeyCompleted As SOLNONEXRequestUseKeyCompletedEventHandler
        
        Public Event SOLNONEXRequestRevokeCancelCompleted As SOLNONEXRequestRevokeCancelCompletedEventHandler
        
        Public Event SOLNONEXRequestCheckCompleted As SOLNONEXRequestCheckCompletedEventHandler
        
        Public Event SOLNONEXRequestCheck2Completed As SOLNONEXRequestCheck2CompletedEventHandler
        
        Public Event SOLNONEXRequestLiveUpdateGetCompleted As SOLNONEXRequestLiveUpdateGetCompletedEventHandler
        
        ''' <summary>
        ''' Sets the SOAPAction header and the request and response element namespaces. Literal use
        ''' with Wrapped style sends the arguments as child elements of one wrapper element named
        ''' after the operation, in parameter order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestKeyDemo", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestKeyDemo(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSocCli As String, ByVal strCittaCli As String, ByVal strPivaCli As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer) As ResultKey
            ' Blocks until the HTTP response arrives. Invoke finds this method by the given name
            ' to read its SOAP attribute and parameter names, so the string must match the
            ' method's name exactly. The array must list the arguments in the declared order. A
            ' SOAP fault from the server surfaces as an exception here.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestKeyDemo", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSocCli, strCittaCli, strPivaCli, strEmailCli, strTelCli, strRive, strCodProd, strTipoChiave, lCodRelease})
            ' The first element of the returned array holds the operation's return value. A value
            ' that is not a ResultKey makes the conversion throw.
            Return CType(results(0),ResultKey)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the state. The call then cannot be told apart from another pending
        ''' call of this client without state, and CancelAsync cannot target it by a distinct
        ''' object.
        ''' </summary>
        Public Overloads Sub SOLNONEXRequestKeyDemoAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSocCli As String, ByVal strCittaCli As String, ByVal strPivaCli As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer)
            Me.SOLNONEXRequestKeyDemoAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSocCli, strCittaCli, strPivaCli, strEmailCli, strTelCli, strRive, strCodProd, strTipoChiave, lCodRelease, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestKeyDemoAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSocCli As String, ByVal strCittaCli As String, ByVal strPivaCli As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer, ByVal userState As Object)
            ' The delegate is created once and cached. Every pending call of this operation then
            ' shares one callback, and userState is what tells their completions apart.
            If (Me.SOLNONEXRequestKeyDemoOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestKeyDemoOperationCompleted = AddressOf Me.OnSOLNONEXRequestKeyDemoOperationCompleted
            End If
            ' Returns at once. The base class performs the request and later calls the cached
            ' delegate with an InvokeCompletedEventArgs. The base class rejects a second
            ' concurrent call that uses the same userState.
            Me.InvokeAsync("SOLNONEXRequestKeyDemo", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSocCli, strCittaCli, strPivaCli, strEmailCli, strTelCli, strRive, strCodProd, strTipoChiave, lCodRelease}, Me.SOLNONEXRequestKeyDemoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestKeyDemoOperationCompleted(ByVal arg As Object)
            ' SOLNONEXRequestKeyDemoCompletedEvent is the backing field that Visual Basic generates
            ' for the event.
            If (Not (Me.SOLNONEXRequestKeyDemoCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs to this callback, so the
                ' cast from Object holds for calls started by the method above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the raw response array, and Error carries any exception from the
                ' call. Handlers must check Error and Cancelled before reading a result.
                RaiseEvent SOLNONEXRequestKeyDemoCompleted(Me, New SOLNONEXRequestKeyDemoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestBuy", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestBuy(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lNumUt As Integer, ByVal strCittaCli As String, ByVal strFax As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strIndirizzo As String, ByVal strCap As String, ByVal strProvincia As String, ByVal strLegaleRapp As String, ByVal strDescrAttiv As String, ByVal strAltro As String) As ResultKey
            ' Twenty arguments in a fixed order, with the Integer lNumUt ninth. Reordering the
            ' array without reordering the parameters would send values under the wrong element
            ' names.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestBuy", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lNumUt, strCittaCli, strFax, strEmailCli, strTelCli, strRive, strIndirizzo, strCap, strProvincia, strLegaleRapp, strDescrAttiv, strAltro})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestBuyAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lNumUt As Integer, ByVal strCittaCli As String, ByVal strFax As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strIndirizzo As String, ByVal strCap As String, ByVal strProvincia As String, ByVal strLegaleRapp As String, ByVal strDescrAttiv As String, ByVal strAltro As String)
            Me.SOLNONEXRequestBuyAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lNumUt, strCittaCli, strFax, strEmailCli, strTelCli, strRive, strIndirizzo, strCap, strProvincia, strLegaleRapp, strDescrAttiv, strAltro, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same asynchronous pattern as SOLNONEXRequestKeyDemoAsync, with its own callback field and
        ''' event.
        ''' </summary>
        Public Overloads Sub SOLNONEXRequestBuyAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lNumUt As Integer, ByVal strCittaCli As String, ByVal strFax As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strIndirizzo As String, ByVal strCap As String, ByVal strProvincia As String, ByVal strLegaleRapp As String, ByVal strDescrAttiv As String, ByVal strAltro As String, ByVal userState As Object)
            If (Me.SOLNONEXRequestBuyOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestBuyOperationCompleted = AddressOf Me.OnSOLNONEXRequestBuyOperationCompleted
            End If
            ' Uses the Buy operation's own callback field, so completions of KeyDemo and Buy never
            ' cross.
            Me.InvokeAsync("SOLNONEXRequestBuy", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lNumUt, strCittaCli, strFax, strEmailCli, strTelCli, strRive, strIndirizzo, strCap, strProvincia, strLegaleRapp, strDescrAttiv, strAltro}, Me.SOLNONEXRequestBuyOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestBuyOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the completion is dropped silently, including any error
            ' the call produced.
            If (Not (Me.SOLNONEXRequestBuyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised from the base class's completion path. With a
                ' synchronization context present, such as a UI thread, that path posts back to
                ' the context that started the call.
                RaiseEvent SOLNONEXRequestBuyCompleted(Me, New SOLNONEXRequestBuyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestTool", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestTool(ByVal strUseKey As String, ByVal strOperatore As String, ByVal strPassword As String, ByVal strEseguibile As String, ByVal strVersione As String) As Integer
            ' Unlike the other operations, this one returns a plain Integer rather than a
            ' ResultKey.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestTool", New Object() {strUseKey, strOperatore, strPassword, strEseguibile, strVersione})
            ' If the first result were Nothing, converting it to Integer would yield 0 rather than
            ' throwing, so a zero here does not by itself show that the server returned a value.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SOLNONEXRequestToolAsync(ByVal strUseKey As String, ByVal strOperatore As String, ByVal strPassword As String, ByVal strEseguibile As String, ByVal strVersione As String)
            Me.SOLNONEXRequestToolAsync(strUseKey, strOperatore, strPassword, strEseguibile, strVersione, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestToolAsync(ByVal strUseKey As String, ByVal strOperatore As String, ByVal strPassword As String, ByVal strEseguibile As String, ByVal strVersione As String, ByVal userState As Object)
            If (Me.SOLNONEXRequestToolOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestToolOperationCompleted = AddressOf Me.OnSOLNONEXRequestToolOperationCompleted
            End If
            ' Five string arguments only. This operation sends no machine details such as strIP or
            ' strNomePC, unlike the others.
            Me.InvokeAsync("SOLNONEXRequestTool", New Object() {strUseKey, strOperatore, strPassword, strEseguibile, strVersione}, Me.SOLNONEXRequestToolOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestToolOperationCompleted(ByVal arg As Object)
            ' Same guard as the other callbacks: the cast and event creation happen only when at
            ' least one handler is subscribed.
            If (Not (Me.SOLNONEXRequestToolCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SOLNONEXRequestToolCompleted(Me, New SOLNONEXRequestToolCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SOLNONEXRequestActivate and SOLNONEXRequestUseKey take identical arguments but are separate
        ''' operations with separate callbacks and events.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestActivate", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestActivate(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer) As ResultKey
            ' Nine arguments ending with the Integer lCodRelease. The operation name string is the
            ' only thing that distinguishes this request from SOLNONEXRequestUseKey.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestActivate", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestActivateAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer)
            Me.SOLNONEXRequestActivateAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestActivateAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer, ByVal userState As Object)
            If (Me.SOLNONEXRequestActivateOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestActivateOperationCompleted = AddressOf Me.OnSOLNONEXRequestActivateOperationCompleted
            End If
            ' Reuses SOLNONEXRequestActivateOperationCompleted after its first assignment. The
            ' completion therefore surfaces only on SOLNONEXRequestActivateCompleted.
            Me.InvokeAsync("SOLNONEXRequestActivate", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease}, Me.SOLNONEXRequestActivateOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestActivateOperationCompleted(ByVal arg As Object)
            If (Not (Me.SOLNONEXRequestActivateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SOLNONEXRequestActivateCompleted(Me, New SOLNONEXRequestActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestUseKey", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestUseKey(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer) As ResultKey
            ' Copying this method to add an operation requires changing the name string, the
            ' SOAPAction in the attribute, and the callback field together. A mismatch between the
            ' string and the method name makes Invoke fail to find the method's metadata.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestUseKey", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestUseKeyAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer)
            Me.SOLNONEXRequestUseKeyAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestUseKeyAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer, ByVal userState As Object)
            If (Me.SOLNONEXRequestUseKeyOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestUseKeyOperationCompleted = AddressOf Me.OnSOLNONEXRequestUseKeyOperationCompleted
            End If
            Me.InvokeAsync("SOLNONEXRequestUseKey", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease}, Me.SOLNONEXRequestUseKeyOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestUseKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.SOLNONEXRequestUseKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises only SOLNONEXRequestUseKeyCompleted, even though the request payload
                ' matches SOLNONEXRequestActivate field for field.
                RaiseEvent SOLNONEXRequestUseKeyCompleted(Me, New SOLNONEXRequestUseKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestRevokeCancel", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestRevokeCancel(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String) As ResultKey
            ' Eight arguments: the same leading fields as SOLNONEXRequestActivate but without
            ' lCodRelease.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestRevokeCancel", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestRevokeCancelAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String)
            Me.SOLNONEXRequestRevokeCancelAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestRevokeCancelAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal userState As Object)
            If (Me.SOLNONEXRequestRevokeCancelOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestRevokeCancelOperationCompleted = AddressOf Me.OnSOLNONEXRequestRevokeCancelOperationCompleted
            End If
            ' The state object passed here is the key CancelAsync uses to find and stop this
            ' particular pending request.
            Me.InvokeAsync("SOLNONEXRequestRevokeCancel", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva}, Me.SOLNONEXRequestRevokeCancelOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestRevokeCancelOperationCompleted(ByVal arg As Object)
            If (Not (Me.SOLNONEXRequestRevokeCancelCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SOLNONEXRequestRevokeCancelCompleted(Me, New SOLNONEXRequestRevokeCancelCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' strOpzioni and strPivaDitta are sent only by this operation and SOLNONEXRequestCheck2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestCheck", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestCheck(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String) As ResultKey
            ' strOpzioni sits between strCodProd and strPiva, so the element order differs from
            ' the operations that send strPiva right after strCodProd.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestCheck", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestCheckAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String)
            Me.SOLNONEXRequestCheckAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestCheckAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String, ByVal userState As Object)
            If (Me.SOLNONEXRequestCheckOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestCheckOperationCompleted = AddressOf Me.OnSOLNONEXRequestCheckOperationCompleted
            End If
            ' Ten values in the same order as the parameter list, which must also be the order the
            ' service expects for Wrapped style.
            Me.InvokeAsync("SOLNONEXRequestCheck", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta}, Me.SOLNONEXRequestCheckOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestCheckOperationCompleted(ByVal arg As Object)
            If (Not (Me.SOLNONEXRequestCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SOLNONEXRequestCheckCompleted(Me, New SOLNONEXRequestCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends the same fields as SOLNONEXRequestCheck plus lCodRelease and strServiceRelease.
        ''' It is a separate operation with its own event, so handlers of
        ''' SOLNONEXRequestCheckCompleted never see its results.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestCheck2", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestCheck2(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String, ByVal lCodRelease As Integer, ByVal strServiceRelease As String) As ResultKey
            ' Twelve arguments. lCodRelease and strServiceRelease come after strPivaDitta, at the
            ' end of the wrapper element.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestCheck2", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta, lCodRelease, strServiceRelease})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestCheck2Async(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String, ByVal lCodRelease As Integer, ByVal strServiceRelease As String)
            Me.SOLNONEXRequestCheck2Async(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta, lCodRelease, strServiceRelease, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestCheck2Async(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strOpzioni As String, ByVal strPiva As String, ByVal strPivaDitta As String, ByVal lCodRelease As Integer, ByVal strServiceRelease As String, ByVal userState As Object)
            ' Check2 has its own callback field, independent of SOLNONEXRequestCheck's.
            If (Me.SOLNONEXRequestCheck2OperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestCheck2OperationCompleted = AddressOf Me.OnSOLNONEXRequestCheck2OperationCompleted
            End If
            ' Passes the caller's userState through unchanged, so a handler can match each
            ' completion to the call that started it.
            Me.InvokeAsync("SOLNONEXRequestCheck2", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strOpzioni, strPiva, strPivaDitta, lCodRelease, strServiceRelease}, Me.SOLNONEXRequestCheck2OperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestCheck2OperationCompleted(ByVal arg As Object)
            If (Not (Me.SOLNONEXRequestCheck2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base arguments in the Check2-specific event argument type before
                ' raising the event.
                RaiseEvent SOLNONEXRequestCheck2Completed(Me, New SOLNONEXRequestCheck2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.licensing.example/SOLNONEXRequestLiveUpdateGet", RequestNamespace:="http://www.licensing.example/", ResponseNamespace:="http://www.licensing.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SOLNONEXRequestLiveUpdateGet(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lIDRilascio As Integer, ByVal strDateLHU As String, ByVal strTipo As String, ByVal bOpzionali As Boolean, ByVal bGravi As Boolean) As ResultKey
            ' The Integer lIDRilascio, the string strDateLHU and two Boolean flags follow strPiva.
            ' All are serialized by the base class from their .NET types, so strDateLHU goes out
            ' as text exactly as given.
            Dim results() As Object = Me.Invoke("SOLNONEXRequestLiveUpdateGet", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lIDRilascio, strDateLHU, strTipo, bOpzionali, bGravi})
            Return CType(results(0),ResultKey)
        End Function
        
        Public Overloads Sub SOLNONEXRequestLiveUpdateGetAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lIDRilascio As Integer, ByVal strDateLHU As String, ByVal strTipo As String, ByVal bOpzionali As Boolean, ByVal bGravi As Boolean)
            Me.SOLNONEXRequestLiveUpdateGetAsync(strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lIDRilascio, strDateLHU, strTipo, bOpzionali, bGravi, Nothing)
        End Sub
        
        Public Overloads Sub SOLNONEXRequestLiveUpdateGetAsync(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lIDRilascio As Integer, ByVal strDateLHU As String, ByVal strTipo As String, ByVal bOpzionali As Boolean, ByVal bGravi As Boolean, ByVal userState As Object)
            If (Me.SOLNONEXRequestLiveUpdateGetOperationCompleted Is Nothing) Then
                Me.SOLNONEXRequestLiveUpdateGetOperationCompleted = AddressOf Me.OnSOLNONEXRequestLiveUpdateGetOperationCompleted
            End If
            ' Thirteen values plus the callback and state. The Boolean flags travel as XML boolean
            ' values.
            Me.InvokeAsync("SOLNONEXRequestLiveUpdateGet", New Object() {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lIDRilascio, strDateLHU, strTipo, bOpzionali, bGravi}, Me.SOLNONEXRequestLiveUpdateGetOperationCompleted, userState)
        End Sub
        
        Private Sub OnSOLNONEXRequestLiveUpdateGetOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field so that no InvokeCompletedEventArgs cast or event
            ' argument object is made when nobody is listening.
            If (Not (Me.SOLNONEXRequestLiveUpdateGetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SOLNONEXRequestLiveUpdateGetCompleted(Me, New SOLNONEXRequestLiveUpdateGetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending asynchronous call registered under
        ''' this state object. The call's Completed event, if it has a handler, then reports
        ''' Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address points to a service on this machine. It returns True only for
        ''' the host name localhost, compared without regard to case, on a port of 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty reference returns False before a Uri is built. This is also the
            ' path taken in the constructor, when the base Url is still unset.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A value that is not an absolute URI makes the Uri constructor throw. The exception
            ' then propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every address that is not localhost on a high port ends here, including remote hosts
            ' on any port.
            Return false
        End Function
    End Class
    
End Namespace
