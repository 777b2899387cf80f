' Runs as a command-line licence client. It parses /NAME=value switches, checks that a public URL
' answers, then calls one licence or mail operation on a SOAP service and writes the outcome as
' quoted "key"="value" lines to the file named by /PATHFILE=. Control passes Main →
' ReadCommandLine → ConnectionOn → ConnectWLS, and ScriviFileReturn runs in a Finally, so a result
' file is attempted even when an earlier step fails. Module fields carry the switches, the result
' rs, the error state and the accumulated messages between these steps. Most operations first use
' a proxy compiled at run time from the service WSDL and, when that yields nothing, repeat the
' call through the static ws reference.
Imports System.IO
Imports System.Xml
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Net.NetworkInformation

Module Module1
    'WLS
    Private ws As ServiceWLS.WLService
    ''' <summary>
    ''' Result written by ScriviFileReturn. It stays Nothing until an operation returns something,
    ''' and the writer substitutes an empty instance when it is still Nothing.
    ''' </summary>
    Private rs As ServiceWLS.ResultKey
    ''' <summary>
    ''' Never sent as is: every call passes CriptaPwd of this constant as its first argument.
    ''' </summary>
    Private Const cUseKey As String = "YOUR_WLS_SERVICE_KEY" 'chiave connessione WS 
    ''' <summary>
    ''' Error code for the run; 0 means no error. Any nonzero value set here replaces the State
    ''' returned by the service when the file is written.
    ''' </summary>
    Private lResultState As Integer
    ''' <summary>
    ''' Opened and closed only inside ScriviFileReturn.
    ''' </summary>
    Dim wrFile As StreamWriter
    ''' <summary>
    ''' Filled ByRef by CallWebService and InizializzaWebService with the reason a dynamic call
    ''' produced nothing. It reaches the output only through SENDMAIL and ADDUTENANT, where it
    ''' becomes the text of the thrown exception.
    ''' </summary>
    Private strErrWS As String
    'parametri
    Private strPathFile As String = ""
    ''' <summary>
    ''' These four values, from /IP=, /NOMEPC=, /ACCOUNT= and /SO=, are passed unchanged as the
    ''' second to fifth arguments of every service call.
    ''' </summary>
    Private strIP As String = ""
    Private strNomePC As String = ""
    Private strAccountWindows As String = ""
    Private strSistOp As String = ""
    ''' <summary>
    ''' Identification switches; the operations use different subsets of them, so a switch that the
    ''' chosen /METHOD= does not use is simply ignored.
    ''' </summary>
    Private strMatricola As String = ""
    Private strCodProd As String = ""
    Private strPiva As String = ""
    Private strOpzioni As String = ""
    'parametri richiesta key
    Private strRagSoc As String = ""
    ''' <summary>
    ''' Request fields taken from /RAGSOC=, /CITTA=, /EMAIL=, /TEL=, /RIVE= and /TIPOCHIAVE=;
    ''' KEYDEMO uses all of them, while ADDUTENANT leaves out the city and the phone.
    ''' </summary>
    Private strCittà As String = ""
    Private strEmail As String = ""
    Private strTel As String = ""
    Private strRive As String = ""
    Private strTipoChiave As String = ""
    'RELEASE
    Private lCodRelease As Integer = 0
    'NEW 14/01/2010
    Private lTimeout As Integer = 0
    'NEW 27/04/2021
    Private strIDRilascio As String = ""
    ''' <summary>
    ''' Live-update filters from /DATELHU= and /TIPOAGG=, forwarded only by LIVEUPDATE.
    ''' </summary>
    Private strDataHU As String = ""
    Private strTipoPacchetto As String = ""
    ''' <summary>
    ''' True only when the switch value is exactly "S".
    ''' </summary>
    Private bOpzionali As Boolean = False
    Private bGravi As Boolean = False
    ''' <summary>
    ''' Mail subject and body, used only by SENDMAIL.
    ''' </summary>
    Private strOggettoEmail As String = ""
    Private strTestoEmail As String = ""
    ''' <summary>
    ''' Chosen operation, compared in ConnectWLS against fixed upper-case names.
    ''' </summary>
    Private strMethod As String = ""
    'message
    Private strMessage As String = ""  'messaggio di errore tecnico
    ''' <summary>
    ''' Each error handler overwrites this user-facing text, while strMessage is appended to, so the
    ''' file shows the last user message but the whole technical trail.
    ''' </summary>
    Private strMessageShow As String = "" 'messaggio mostrato all' utente
    ''' <summary>
    ''' Counts WebException retries made by ConnectWLS; it is never reset, so at most one retry
    ''' happens per run.
    ''' </summary>
    Private lTentativi As Integer = 0
    'istanza proxy x WS compilato al volo
    Private proxyInstance As Object = Nothing
    ''' <summary>
    ''' Entry point. It returns nothing to the caller: the outcome travels only through the result
    ''' file.
    ''' </summary>
    Sub Main()
        Try
            ' Starts as "no error". Later steps set it only when they fail.
            lResultState = 0
            If ReadCommandLine() Then
                ' Converts /TIMEOUT= from seconds to milliseconds; for example, 20 becomes 20000.
                ' A value of 0, or no switch at all, stays 0 so that each operation applies its
                ' own default.
                If lTimeout > 0 Then lTimeout = lTimeout * 1000 'legg in secondi
                ' When the probe fails, no service call is made and the file carries the state the
                ' probe set (25, 24 or 23).
                If ConnectionOn() Then
                    ws = New ServiceWLS.WLService()
                    ' The same settings URL serves the static proxy and, with "?WSDL" appended,
                    ' the WLService dynamic calls.
                    ConnectWLS(My.Settings.IXRETRA_ServiceWLS_WLService)
                End If
            End If
        Catch ex As Exception
        Finally
            ' Runs on every path, including a failed parse, so the caller always gets a file
            ' unless the file itself cannot be created.
            ScriviFileReturn()
        End Try
    End Sub
    ''' <summary>
    ''' Invokes one web method by name on the proxy that InizializzaWebService keeps. It returns the
    ''' result only when that result is not Nothing and its text does not start with "*ERR*";
    ''' otherwise it returns Nothing and strErrWS holds the reason.
    ''' </summary>
    Private Function CallWebService(ByVal strUrl As String, _
        ByVal strServiceName As String, _
        ByVal strTypeName As String, _
        ByVal strNomeFunzione As String, _
        ByVal params() As Object, _
        ByRef strErrWS As String) As Object
        Dim objRet As Object = Nothing
        Try
            If InizializzaWebService(strUrl, strServiceName, strTypeName, strNomeFunzione, params, strErrWS) Then
                ' Looks the method up by its bare name on the runtime-generated proxy type.
                Dim miInfo As MethodInfo = proxyInstance.GetType().GetMethod(strNomeFunzione)
                ' An empty or missing argument array calls the method with no arguments.
                If Not (params Is Nothing) AndAlso (params.Length > 0) Then
                    objRet = miInfo.Invoke(proxyInstance, params)
                Else
                    objRet = miInfo.Invoke(proxyInstance, Nothing)
                End If
                If Not objRet Is Nothing Then
                    ' PadRight keeps Substring from failing on short text; for example, "OK"
                    ' becomes "OK   ", which is not equal to "*ERR*". A structured result object
                    ' yields its type name here, so only string results can match.
                    If objRet.ToString.PadRight(5).Substring(0, 5) = "*ERR*" Then
                        strErrWS = ControlChars.NewLine & _
                        "Si è verificato un errore in esecuzione procedura nel WebService." & _
                        ControlChars.NewLine & "Errore: " & _
                        ControlChars.NewLine & objRet.ToString
                    Else
                        Return objRet
                    End If
                End If
            End If
            ' Reached when initialisation failed, the call returned Nothing, or the result began
            ' with "*ERR*".
            Return Nothing
        Catch tiex As TargetInvocationException
            ' Reflection wraps any exception thrown inside the web method, including network
            ' errors, in TargetInvocationException. Such errors therefore end here and never reach
            ' the WebException handler in ConnectWLS; other exceptions propagate to the caller.
            strErrWS = ControlChars.NewLine & tiex.Message & _
            ControlChars.NewLine & "Unable to invoke the requested method." & _
            ControlChars.NewLine & "Ensure the service is available or the service configuration information is correct"
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Makes sure proxyInstance holds an instance of strTypeName generated from the WSDL at strUrl.
    ''' It reads and parses the WSDL, checks the service name, generates SOAP client code into a
    ''' CodeDOM unit, compiles it in memory and creates the instance.
    ''' </summary>
    Private Function InizializzaWebService(ByVal strUrl As String, _
        ByVal strServiceName As String, _
        ByVal strTypeName As String, _
        ByVal strNomeFunzione As String, _
        ByVal params() As Object, _
        ByRef strErrWS As String) As Boolean
        Try
            ' Compiles again only when there is no proxy yet or the cached proxy's ToString
            ' differs from the requested service name. Consecutive calls for the same service
            ' therefore reuse one compiled assembly.
            If (proxyInstance Is Nothing) OrElse (proxyInstance.ToString <> strServiceName) Then
                ' These ServicePointManager settings are process-wide, so they also apply to the
                ' static ws fallback calls made after this point.
                System.Net.ServicePointManager.Expect100Continue = False
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
                'INPUT STREAM FILE WSDL
                Dim wsdlReader As XmlReader
                Try
                    ' A failure to open the WSDL URL is reported with the URL itself and returns
                    ' False without any parsing.
                    wsdlReader = XmlReader.Create(strUrl)
                Catch ex As Exception
                    strErrWS = ControlChars.NewLine & ex.Message & ControlChars.NewLine & _
                        "URL non disponibile " & strUrl
                    Return False
                End Try
                'DESCRIZIONE SERVIZIO
                Dim description As ServiceDescription = _
                        ServiceDescription.Read(wsdlReader)
                ' The reader is closed once ServiceDescription.Read has consumed it; the parsed
                ' description no longer needs it.
                wsdlReader.Close()
                Dim wsdlFound As Boolean = False
                ' The comparison uses String.Equals, which is case-sensitive, so the name must
                ' match the service element of the WSDL exactly.
                For Each svc As Service In description.Services
                    If svc.Name.Equals(strServiceName) Then
                        wsdlFound = True
                        Exit For
                    End If
                Next
                If wsdlFound = False Then
                    strErrWS = ControlChars.NewLine & "Invalid Service Name."
                    Return False
                End If
                Dim importer As ServiceDescriptionImporter = New ServiceDescriptionImporter()
                importer.ProtocolName = "Soap"
                ' Empty application name and base URL; the generated proxy therefore takes the
                ' endpoint address written in the WSDL.
                importer.AddServiceDescription(description, String.Empty, String.Empty)
                ' The namespace has no name, so the generated classes sit at the root of the
                ' assembly and strTypeName needs no namespace prefix.
                Dim nmSpace As CodeNamespace = New CodeNamespace()
                Dim compileUnit As CodeCompileUnit = New CodeCompileUnit
                compileUnit.Namespaces.Add(nmSpace)
                Dim warning As ServiceDescriptionImportWarnings = importer.Import(nmSpace, compileUnit)
                Dim results As CompilerResults = Nothing
                Dim assemblyInstance As [Assembly] = Nothing
                ' Any import warning skips compilation; results stays Nothing and proxyInstance
                ' keeps whatever value it had before.
                If warning = 0 Then
                    'COMPILO IL PROXY AL VOLO
                    Dim provider As VBCodeProvider = New VBCodeProvider()
                    Dim param As CompilerParameters = New CompilerParameters()
                    With param
                        .GenerateExecutable = False
                        ' The assembly is only loaded in memory, so it lasts only as long as this
                        ' process.
                        .GenerateInMemory = True
                        .IncludeDebugInformation = False
                        .ReferencedAssemblies.Add("System.dll")
                        .ReferencedAssemblies.Add("System.Data.dll")
                        .ReferencedAssemblies.Add("System.Web.Services.dll")
                        .ReferencedAssemblies.Add("System.Xml.dll")
                    End With
                    ' The four referenced assemblies cover the types that generated SOAP client
                    ' code relies on.
                    results = provider.CompileAssemblyFromDom(param, compileUnit)
                    provider.Dispose()
                End If
                If Not results Is Nothing Then
                    assemblyInstance = results.CompiledAssembly
                    If Not assemblyInstance Is Nothing Then
                        ' The type is looked up with ignoreCase True, so the case of strTypeName
                        ' does not have to match the generated class.
                        proxyInstance = assemblyInstance.CreateInstance(strTypeName, True)
                    End If
                End If
            End If
            ' The Boolean result depends only on whether a proxy instance exists at this point.
            If proxyInstance Is Nothing Then Return False
            Return True
        Catch ex As Exception
            ' No Return follows, so the function yields the Boolean default, False, after
            ' recording the message.
            strErrWS = ControlChars.NewLine & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' The dynamic call returns an instance of a type from the run-time assembly, which is distinct
    ''' from ServiceWLS.ResultKey even when alike in shape. Each property is therefore copied across
    ''' by name through late binding. When oObj is Nothing or lacks a member, the exception is
    ''' swallowed and Nothing is returned, which callers read as "dynamic call failed".
    ''' </summary>
    Private Function MyCtypeResultKey(ByVal oObj As Object) As ServiceWLS.ResultKey
        Try
            Dim res As New ServiceWLS.ResultKey
            res.Actkey = oObj.Actkey
            res.AltreOpzioni = oObj.AltreOpzioni
            res.AssistenzaBloccata = oObj.AssistenzaBloccata
            res.CittaLic = oObj.CittaLic
            res.CittaRiv = oObj.CittaRiv
            res.DataScadenza = oObj.DataScadenza
            res.DatiLiveUpdate = oObj.DatiLiveUpdate
            res.EmailRiv = oObj.EmailRiv
            res.FornituraBloccata = oObj.FornituraBloccata
            res.IndirRiv = oObj.IndirRiv
            res.ItemAcquistati = oObj.ItemAcquistati
            res.KeyDisdettata = oObj.KeyDisdettata
            res.MacroAcquistati = oObj.MacroAcquistati
            res.MailSend = oObj.MailSend
            res.Matricola = oObj.Matricola
            res.Message = oObj.Message
            res.MessageShow = oObj.MessageShow
            res.Moduli = oObj.Moduli
            res.ModuliExt = oObj.ModuliExt
            res.ModuliPtn = oObj.ModuliPtn
            res.ModuliPtnExt = oObj.ModuliPtnExt
            res.ModuliSup = oObj.ModuliSup
            res.ModuliSupExt = oObj.ModuliSupExt
            res.ModuliSup2 = oObj.ModuliSup2
            res.ModuliSup2Ext = oObj.ModuliSup2Ext
            res.Multikey = oObj.Multikey
            res.NomeLic = oObj.NomeLic
            res.NomeRiv = oObj.NomeRiv
            res.PartitaIva = oObj.PartitaIva
            res.Prodotto = oObj.Prodotto
            res.Release = oObj.Release
            res.State = oObj.State
            res.TelRiv = oObj.TelRiv
            res.TipoChiave = oObj.TipoChiave
            res.TipoKey = oObj.TipoKey
            res.WebRiv = oObj.WebRiv
            Return res
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Runs the operation named by strMethod and stores its result in rs. It maps failures to
    ''' result codes: 26 timeout, 21 other network error, 22 security, 24 protocol, 23 anything
    ''' else.
    ''' </summary>
    Private Function ConnectWLS(ByVal strUrl As String) As Boolean
        Dim ipProperties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        ' Read before any call because the WebException handler chooses between a retry and an
        ' immediate failure by this DNS domain name.
        Dim fqdn As String = ipProperties.DomainName
        Try
            ' Set before the Select, so the fallback calls always target the URL passed in, even
            ' in the branches that later reassign strUrl.
            ws.Url = strUrl
            ' The value after /METHOD= keeps its original case, so it must arrive in upper case to
            ' match a case. An unknown or missing method matches nothing, rs stays Nothing and a
            ' blank result is written. ACTIVATE, KEYDEMO, USEKEY and LIVEUPDATE fall back to the
            ' ws reference; SENDMAIL and ADDUTENANT have no fallback and report state 23.
            Select Case strMethod
                Case "ACTIVATE"
                    Try
                        Dim wsrs As Object
                        ' Nine arguments, indices 0 to 8; their order must match the web method's
                        ' parameter list because Invoke binds by position.
                        Dim params(8) As Object
                        params(0) = CriptaPwd(cUseKey)
                        params(1) = strIP
                        params(2) = strNomePC
                        params(3) = strAccountWindows
                        params(4) = strSistOp
                        params(5) = strMatricola
                        params(6) = strCodProd
                        params(7) = strPiva
                        params(8) = lCodRelease
                        ' Default of 15 seconds. The assignment stays in lTimeout, so the fallback
                        ' reuses it and the file's CurrTimeout reports it.
                        If lTimeout = 0 Then lTimeout = 15000
                        ' Only the service-point idle time is set for the dynamic call; the static
                        ' fallback applies lTimeout through ws.Timeout.
                        System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                        wsrs = CallWebService(strUrl & "?WSDL", "WLService", "WLService", "SOLNONEXRequestActivate", params, strErrWS)
                        ' Any exception in this block, including a failed conversion, is
                        ' swallowed, leaving rs Nothing so the fallback below runs.
                        rs = MyCtypeResultKey(wsrs)
                    Catch ex As Exception
                    End Try
                    If rs Is Nothing Then
                        'WLS
                        If lTimeout = 0 Then lTimeout = 15000
                        ws.Timeout = lTimeout
                        ' Not wrapped locally, so a WebException from the fallback goes to the
                        ' outer handlers and sets the result code.
                        rs = ws.SOLNONEXRequestActivate(CriptaPwd(cUseKey), strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease)
                    End If
                ' Goes only to the mail service URL from settings, through the dynamic proxy, with
                ' eight arguments.
                Case "SENDMAIL"
                    Dim wsrs As Object
                    Dim params(7) As Object
                    params(0) = CriptaPwd(cUseKey)
                    params(1) = strIP
                    params(2) = strNomePC
                    params(3) = strAccountWindows
                    params(4) = strSistOp
                    params(5) = strOggettoEmail
                    params(6) = strTestoEmail
                    params(7) = strEmail
                    If lTimeout = 0 Then lTimeout = 30000
                    System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                    ' Replacing strUrl here changes only the WSDL address; ws.Url was already set
                    ' above.
                    strUrl = My.Settings.UrlWebCribisService
                    wsrs = CallWebService(strUrl & "?WSDL", "WebCribisServiceClass", "WebCribisServiceClass", "SOLNONEXRequestInviaEmail", params, strErrWS)
                    rs = MyCtypeResultKey(wsrs)
                    ' Newlines are turned into spaces so the reason stays on one line once the
                    ' generic handler appends it to strMessage, which state 23 then reports.
                    If rs Is Nothing Then Throw New Exception(Replace(strErrWS, ControlChars.NewLine, " "))
                Case "ADDUTENANT"
                    Dim wsrs As Object
                    ' Twelve arguments. Unlike KEYDEMO, the city and the phone are not sent.
                    Dim params(11) As Object
                    params(0) = CriptaPwd(cUseKey)
                    params(1) = strIP
                    params(2) = strNomePC
                    params(3) = strAccountWindows
                    params(4) = strSistOp
                    params(5) = strRagSoc
                    params(6) = strPiva
                    params(7) = strEmail
                    params(8) = strRive
                    params(9) = strCodProd
                    params(10) = strTipoChiave
                    params(11) = lCodRelease
                    If lTimeout = 0 Then lTimeout = 30000
                    System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                    strUrl = My.Settings.UrlWebCribisService
                    wsrs = CallWebService(strUrl & "?WSDL", "WebCribisServiceClass", "WebCribisServiceClass", "SOLNONEXRequestAddUserTenant", params, strErrWS)
                    rs = MyCtypeResultKey(wsrs)
                    If rs Is Nothing Then Throw New Exception(Replace(strErrWS, ControlChars.NewLine, " "))
                ' The dynamic call targets the mail service URL, but the fallback goes through ws,
                ' whose Url is the licence service URL passed in.
                Case "KEYDEMO"
                    Try
                        Dim wsrs As Object
                        ' Fourteen arguments, with the release code last.
                        Dim params(13) As Object
                        params(0) = CriptaPwd(cUseKey)
                        params(1) = strIP
                        params(2) = strNomePC
                        params(3) = strAccountWindows
                        params(4) = strSistOp
                        params(5) = strRagSoc
                        params(6) = strCittà
                        params(7) = strPiva
                        params(8) = strEmail
                        params(9) = strTel
                        params(10) = strRive
                        params(11) = strCodProd
                        params(12) = strTipoChiave
                        params(13) = lCodRelease
                        If lTimeout = 0 Then lTimeout = 30000
                        System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                        strUrl = My.Settings.UrlWebCribisService
                        wsrs = CallWebService(strUrl & "?WSDL", "WebCribisServiceClass", "WebCribisServiceClass", "SOLNONEXRequestKeyDemo", params, strErrWS)
                        rs = MyCtypeResultKey(wsrs)
                    Catch ex As Exception
                    End Try
                    ' Entered when the dynamic path produced no result for any reason, including a
                    ' swallowed exception.
                    If rs Is Nothing Then
                        'Servizio WLS
                        If lTimeout = 0 Then lTimeout = 30000
                        ws.Timeout = lTimeout
                        rs = ws.SOLNONEXRequestKeyDemo(CriptaPwd(cUseKey), strIP, strNomePC, strAccountWindows, strSistOp, strRagSoc, strCittà, strPiva, strEmail, strTel, strRive, strCodProd, strTipoChiave, lCodRelease)
                    End If
                ' Same nine arguments as ACTIVATE, with a shorter 10-second default.
                Case "USEKEY"
                    Try
                        Dim wsrs As Object
                        Dim params(8) As Object
                        params(0) = CriptaPwd(cUseKey)
                        params(1) = strIP
                        params(2) = strNomePC
                        params(3) = strAccountWindows
                        params(4) = strSistOp
                        params(5) = strMatricola
                        params(6) = strCodProd
                        params(7) = strPiva
                        params(8) = lCodRelease
                        If lTimeout = 0 Then lTimeout = 10000
                        System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                        ' strUrl has not been reassigned in this branch, so the WSDL comes from
                        ' the licence service URL.
                        wsrs = CallWebService(strUrl & "?WSDL", "WLService", "WLService", "SOLNONEXRequestUseKey", params, strErrWS)
                        rs = MyCtypeResultKey(wsrs)
                    Catch ex As Exception
                    End Try
                    If rs Is Nothing Then
                        'Servizio WLS
                        If lTimeout = 0 Then lTimeout = 10000
                        ws.Timeout = lTimeout
                        rs = ws.SOLNONEXRequestUseKey(CriptaPwd(cUseKey), strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease)
                    End If
                Case "LIVEUPDATE"
                    Try
                        Dim wsrs As Object
                        Dim params(12) As Object
                        params(0) = CriptaPwd(cUseKey)
                        params(1) = strIP
                        params(2) = strNomePC
                        params(3) = strAccountWindows
                        params(4) = strSistOp
                        params(5) = strMatricola
                        params(6) = strCodProd
                        params(7) = strPiva
                        ' An empty or non-numeric /IDRILASCIO= makes CInt throw both here and in
                        ' the fallback below. The second throw reaches the generic handler, which
                        ' reports state 23.
                        params(8) = CInt(strIDRilascio)
                        params(9) = strDataHU
                        params(10) = strTipoPacchetto
                        params(11) = bOpzionali
                        ' The two flags travel as Booleans, already converted from "S"/other by
                        ' ReadCommandLine.
                        params(12) = bGravi
                        If lTimeout = 0 Then lTimeout = 10000
                        System.Net.ServicePointManager.MaxServicePointIdleTime = lTimeout
                        wsrs = CallWebService(strUrl & "?WSDL", "WLService", "WLService", "SOLNONEXRequestLiveUpdateGet", params, strErrWS)
                        rs = MyCtypeResultKey(wsrs)
                    Catch ex As Exception
                    End Try
                    If rs Is Nothing Then
                        'Servizio WLS
                        If lTimeout = 0 Then lTimeout = 10000
                        ws.Timeout = lTimeout
                        rs = ws.SOLNONEXRequestLiveUpdateGet(CriptaPwd(cUseKey), strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, CInt(strIDRilascio), strDataHU, strTipoPacchetto, bOpzionali, bGravi)
                    End If
            End Select
        Catch webEx As System.Net.WebException
            ' A timeout is reported as 26 whatever the domain, with no retry.
            If webEx.Status = System.Net.WebExceptionStatus.Timeout Then
                lResultState = 26
                strMessage = strMessage & " WebException in Main() per TIMEOUT: " & webEx.Message & " status:" & webEx.Status
                strMessageShow = "Impossibile connettersi a WLS : Timeout scaduto"
            Else
                ' Only on this one DNS domain does a non-timeout WebException get a retry; on any
                ' other domain it fails at once with 21.
                If fqdn = "corp.example" Then
                    lTentativi = lTentativi + 1
                    ' Example: the first failure raises lTentativi to 1 and calls ConnectWLS
                    ' again. If that attempt fails too, lTentativi becomes 2 and state 21 is set.
                    If lTentativi > 1 Then
                        lResultState = 21
                        strMessage = strMessage & " WebException in Main(): " & webEx.Message & " status:" & webEx.Status
                        strMessageShow = "Impossibile connettersi a WLS : " & webEx.Status
                    Else
                        ' The retry re-enters the whole Select with the same strMethod and with
                        ' lTimeout already holding its default. Its own handlers record any second
                        ' failure.
                        ConnectWLS(My.Settings.IXRETRA_ServiceWLS_WLService)
                    End If
                Else
                    lResultState = 21
                    strMessage = strMessage & " WebException in Main(): " & webEx.Message & " status:" & webEx.Status
                    strMessageShow = "Impossibile connettersi a WLS : " & webEx.Status
                End If
            End If
        Catch securEx As System.Security.SecurityException
            ' Code 22 marks a security failure. As with every code here, the technical detail is
            ' appended to strMessage and the user text is replaced.
            lResultState = 22
            strMessage = strMessage & " SecurityException in Main(): " & securEx.Message
            strMessageShow = "Impossibile connettersi a WLS : Security Error"
        Catch protEx As System.Net.ProtocolViolationException
            ' Code 24 is shared with ConnectionOn, so the message prefix is what tells the two
            ' sources apart.
            lResultState = 24
            strMessage = strMessage & " ProtocolViolationException in Main(): " & protEx.Message
            strMessageShow = "Impossibile connettersi a WLS : Protocoll Error"
        Catch ex As Exception
            ' Also catches the exceptions thrown on purpose by SENDMAIL and ADDUTENANT and the
            ' CInt failure in the LIVEUPDATE fallback.
            lResultState = 23
            strMessage = strMessage & " Generic Exception in Main(): " & ex.Message
            strMessageShow = "Impossibile connettersi a WLS : Generic Error"
        End Try
    End Function
    ''' <summary>
    ''' Fills the module fields from switches of the form /NAME=value and returns True when every
    ''' argument was processed without an exception.
    ''' </summary>
    Private Function ReadCommandLine() As Boolean
        Dim sBlocco As String = ""
        Dim sSegmento As String = ""
        Try
            ' Each argument is tested against the prefixes in turn and only the first match is
            ' used. Unknown arguments are ignored, and a repeated switch keeps its last value.
            For Each arg As String In My.Application.CommandLineArgs
                sBlocco = "/METHOD="
                ' The prefix test uses an upper-cased copy, so "/pathfile=" also matches. The
                ' value is cut from the original argument by the prefix length, so it keeps its
                ' case and spacing.
                If arg.ToUpper.StartsWith(sBlocco) Then
                    strMethod = arg.Remove(0, sBlocco.Length)
                Else
                    sBlocco = "/PATHFILE="
                    If arg.ToUpper.StartsWith(sBlocco) Then
                        strPathFile = arg.Remove(0, sBlocco.Length)
                    Else
                        sBlocco = "/IP="
                        If arg.ToUpper.StartsWith(sBlocco) Then
                            strIP = arg.Remove(0, sBlocco.Length)
                        Else
                            sBlocco = "/NOMEPC="
                            If arg.ToUpper.StartsWith(sBlocco) Then
                                strNomePC = arg.Remove(0, sBlocco.Length)
                            Else
                                sBlocco = "/ACCOUNT="
                                If arg.ToUpper.StartsWith(sBlocco) Then
                                    strAccountWindows = arg.Remove(0, sBlocco.Length)
                                Else
                                    sBlocco = "/SO="
                                    If arg.ToUpper.StartsWith(sBlocco) Then
                                        strSistOp = arg.Remove(0, sBlocco.Length)
                                    Else
                                        sBlocco = "/PROD="
                                        If arg.ToUpper.StartsWith(sBlocco) Then
                                            strCodProd = arg.Remove(0, sBlocco.Length)
                                        Else
                                            sBlocco = "/MATRIC="
                                            If arg.ToUpper.StartsWith(sBlocco) Then
                                                strMatricola = arg.Remove(0, sBlocco.Length)
                                            Else
                                                sBlocco = "/OPZIONI="
                                                If arg.ToUpper.StartsWith(sBlocco) Then
                                                    strOpzioni = arg.Remove(0, sBlocco.Length)
                                                Else
                                                    sBlocco = "/RAGSOC="
                                                    If arg.ToUpper.StartsWith(sBlocco) Then
                                                        strRagSoc = arg.Remove(0, sBlocco.Length)
                                                    Else
                                                        sBlocco = "/PIVA="
                                                        If arg.ToUpper.StartsWith(sBlocco) Then
                                                            strPiva = arg.Remove(0, sBlocco.Length)
                                                        Else
                                                            sBlocco = "/CITTA="
                                                            If arg.ToUpper.StartsWith(sBlocco) Then
                                                                strCittà = arg.Remove(0, sBlocco.Length)
                                                            Else
                                                                sBlocco = "/EMAIL="
                                                                If arg.ToUpper.StartsWith(sBlocco) Then
                                                                    strEmail = arg.Remove(0, sBlocco.Length)
                                                                Else
                                                                    sBlocco = "/TEL="
                                                                    If arg.ToUpper.StartsWith(sBlocco) Then
                                                                        strTel = arg.Remove(0, sBlocco.Length)
                                                                    Else
                                                                        sBlocco = "/RIVE="
                                                                        If arg.ToUpper.StartsWith(sBlocco) Then
                                                                            strRive = arg.Remove(0, sBlocco.Length)
                                                                        Else
                                                                            sBlocco = "/TIPOCHIAVE="
                                                                            If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                strTipoChiave = arg.Remove(0, sBlocco.Length)
                                                                            Else
                                                                                sBlocco = "/RELEASE="
                                                                                If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                    ' A non-numeric release value makes CInt throw,
                                                                                    ' which ends parsing and sets state 20.
                                                                                    lCodRelease = CInt(arg.Remove(0, sBlocco.Length))
                                                                                Else
                                                                                    sBlocco = "/TIMEOUT="
                                                                                    If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                        ' The value is in seconds; Main converts it to
                                                                                        ' milliseconds after parsing.
                                                                                        lTimeout = CInt(arg.Remove(0, sBlocco.Length))
                                                                                    Else
                                                                                        sBlocco = "/IDRILASCIO="
                                                                                        If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                            strIDRilascio = arg.Remove(0, sBlocco.Length)
                                                                                        Else
                                                                                            sBlocco = "/DATELHU="
                                                                                            If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                strDataHU = arg.Remove(0, sBlocco.Length)
                                                                                            Else
                                                                                                sBlocco = "/TIPOAGG="
                                                                                                If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                    strTipoPacchetto = arg.Remove(0, sBlocco.Length)
                                                                                                Else
                                                                                                    sBlocco = "/OPZIONALI="
                                                                                                    ' Cleared before each test so that a leftover value
                                                                                                    ' cannot set the flag.
                                                                                                    sSegmento = ""
                                                                                                    If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                        sSegmento = arg.Remove(0, sBlocco.Length)
                                                                                                        ' The test is case-sensitive: "S" gives True, while
                                                                                                        ' "s", "SI" or an empty value give False.
                                                                                                        If sSegmento = "S" Then
                                                                                                            bOpzionali = True
                                                                                                        Else
                                                                                                            bOpzionali = False
                                                                                                        End If
                                                                                                    Else
                                                                                                        sBlocco = "/GRAVI="
                                                                                                        sSegmento = ""
                                                                                                        If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                            sSegmento = arg.Remove(0, sBlocco.Length)
                                                                                                            ' Same exact "S" rule as /OPZIONALI=.
                                                                                                            If sSegmento = "S" Then
                                                                                                                bGravi = True
                                                                                                            Else
                                                                                                                bGravi = False
                                                                                                            End If
                                                                                                        Else
                                                                                                            sBlocco = "/OGGETTOMAIL="
                                                                                                            If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                                strOggettoEmail = arg.Remove(0, sBlocco.Length)
                                                                                                            Else
                                                                                                                sBlocco = "/TESTOMAIL="
                                                                                                                If arg.ToUpper.StartsWith(sBlocco) Then
                                                                                                                    strTestoEmail = arg.Remove(0, sBlocco.Length)
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Reached only when no conversion threw.
            Return True
        Catch ex As Exception
            ' No Return follows, so the function yields False. Main then skips the network steps
            ' and the file reports state 20.
            lResultState = 20
            strMessage = strMessage & " Exception in ReadCommandLine(): " & ex.Message
            strMessageShow = "Errore nei parametri di input "
        End Try
    End Function
    ''' <summary>
    ''' Writes the result file that the caller reads. The first line is a fixed header, each
    ''' following line is "Name"="value", and the live-update rows come last. Returns False on any
    ''' exception.
    ''' </summary>
    Private Function ScriviFileReturn() As Boolean
        Dim dtLHU As New DataTable
        Dim dTime As Date
        Dim sMd5FileHU As String = ""
        Try
            ' An existing file is removed first, so a stale result can never survive a run that
            ' writes no new file.
            If IO.File.Exists(strPathFile) Then
                System.IO.File.Delete(strPathFile)
            End If
            ' An empty or missing /PATHFILE= makes this throw, so no file is produced and the
            ' function returns False.
            wrFile = New StreamWriter(strPathFile, False)
            ' A run that never reached the service still gets a full set of lines, holding the
            ' default field values.
            If rs Is Nothing Then rs = New ServiceWLS.ResultKey
            ' A local error code takes precedence over the State the service returned.
            If lResultState <> 0 Then rs.State = lResultState
            ' Local messages replace the service's own only when they are not blank.
            If strMessage.Trim <> "" Then rs.Message = strMessage
            If strMessageShow.Trim <> "" Then rs.MessageShow = strMessageShow
            WriteLineTextFile(wrFile, "[NTSWLSresult-1.0]")
            ' Example: with lResultState 26 this writes "State"="26".
            WriteLineTextFile(wrFile, """State""=""" & rs.State & """")
            WriteLineTextFile(wrFile, """Actkey""=""" & rs.Actkey & """")
            WriteLineTextFile(wrFile, """AltreOpzioni""=""" & rs.AltreOpzioni & """")
            WriteLineTextFile(wrFile, """CittaLic""=""" & rs.CittaLic & """")
            WriteLineTextFile(wrFile, """CittaRiv""=""" & rs.CittaRiv & """")
            WriteLineTextFile(wrFile, """EmailRiv""=""" & rs.EmailRiv & """")
            WriteLineTextFile(wrFile, """IndirRiv""=""" & rs.IndirRiv & """")
            WriteLineTextFile(wrFile, """Matricola""=""" & rs.Matricola & """")
            WriteLineTextFile(wrFile, """Message""=""" & rs.Message & """")
            WriteLineTextFile(wrFile, """MessageShow""=""" & rs.MessageShow & """")
            WriteLineTextFile(wrFile, """Moduli""=""" & rs.Moduli & """")
            WriteLineTextFile(wrFile, """ModuliExt""=""" & rs.ModuliExt & """")
            WriteLineTextFile(wrFile, """ModuliPtn""=""" & rs.ModuliPtn & """")
            WriteLineTextFile(wrFile, """ModuliPtnExt""=""" & rs.ModuliPtnExt & """")
            WriteLineTextFile(wrFile, """ModuliSup""=""" & rs.ModuliSup & """")
            WriteLineTextFile(wrFile, """ModuliSupExt""=""" & rs.ModuliSupExt & """")
            WriteLineTextFile(wrFile, """ModuliSup2""=""" & rs.ModuliSup2 & """")
            WriteLineTextFile(wrFile, """ModuliSup2Ext""=""" & rs.ModuliSup2Ext & """")
            WriteLineTextFile(wrFile, """Multikey""=""" & rs.Multikey & """")
            WriteLineTextFile(wrFile, """NomeLic""=""" & rs.NomeLic & """")
            WriteLineTextFile(wrFile, """NomeRiv""=""" & rs.NomeRiv & """")
            WriteLineTextFile(wrFile, """PartitaIva""=""" & rs.PartitaIva & """")
            WriteLineTextFile(wrFile, """TelRiv""=""" & rs.TelRiv & """")
            WriteLineTextFile(wrFile, """WebRiv""=""" & rs.WebRiv & """")
            'NEW 22/08/2014
            WriteLineTextFile(wrFile, """MailSend""=""" & rs.MailSend & """")
            'NEW 01/07/2019
            WriteLineTextFile(wrFile, """KeyDisdettata""=""" & rs.KeyDisdettata & """")
            'NEW 13/11/2019
            WriteLineTextFile(wrFile, """TipoChiave""=""" & rs.TipoChiave & """")
            'new 15/10/2020 legge anche il prodoto
            WriteLineTextFile(wrFile, """Prodotto""=""" & rs.Prodotto & """")
            'NEW 07/01/2010
            WriteLineTextFile(wrFile, """CurrTimeout""=""" & lTimeout & """")
            'new 12/02/2020 date as string for bus
            WriteLineTextFile(wrFile, """DataScadenza""=""" & rs.DataScadenza.ToShortDateString & """")
            'new 10/06/2022
            If rs.Prodotto = "BUS" And rs.Release >= 2016 Then
                ' These three lines are written only when the product is BUS and its release is
                ' 2016 or later; both tests are always evaluated because the operator is And.
                WriteLineTextFile(wrFile, """ItemAcquistati""=""" & rs.ItemAcquistati & """")
                WriteLineTextFile(wrFile, """MacroAcquistati""=""" & rs.MacroAcquistati & """")
                WriteLineTextFile(wrFile, """TipoKey""=""" & rs.TipoKey & """")
            End If
            'NEW 27/04/2021
            dtLHU = rs.DatiLiveUpdate
            ' A missing table is reported as a count of 0 in the Else branch, so the caller always
            ' finds NFileLiveUpdate.
            If Not dtLHU Is Nothing Then
                WriteLineTextFile(wrFile, """NFileLiveUpdate""=""" & dtLHU.Rows.Count & """")
                If dtLHU.Rows.Count > 0 Then
                    'cicla tutti gli upgrade disponibili
                    For i As Integer = 0 To dtLHU.Rows.Count - 1
                        ' Names are numbered from 1; the first row gives "LUIDRilascio1". These
                        ' row lines put a space before the equals sign, unlike the lines above.
                        WriteLineTextFile(wrFile, """LUIDRilascio" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_idrilascio") & """")
                        WriteLineTextFile(wrFile, """LUTipo" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_tipo") & """")
                        WriteLineTextFile(wrFile, """LUMode" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_mode") & """")
                        WriteLineTextFile(wrFile, """LUDescr" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_descr") & """")
                        WriteLineTextFile(wrFile, """LUUrl" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_url") & """")
                        WriteLineTextFile(wrFile, """LUFilename" & i + 1 & """ =""" & dtLHU.Rows(i).Item("lu_nomfile") & """")
                        ' CInt here throws on a null or non-numeric byte count, which aborts the
                        ' rest of the file.
                        WriteLineTextFile(wrFile, """LUBytes" & i + 1 & """ =""" & CInt(dtLHU.Rows(i).Item("lu_bytes")) & """")
                        ' A null checksum is written as an empty value instead of failing.
                        If Not IsDBNull(dtLHU.Rows(i).Item("lu_md5")) Then
                            sMd5FileHU = dtLHU.Rows(i).Item("lu_md5")
                        Else
                            sMd5FileHU = ""
                        End If
                        WriteLineTextFile(wrFile, """LUMd5" & i + 1 & """ =""" & sMd5FileHU & """")
                        dTime = CDate(dtLHU.Rows(i).Item("lu_dataril"))
                        ' The release date is written as yyyymmdd by padding month and day; for
                        ' example, 7 April 2021 becomes "20210407".
                        WriteLineTextFile(wrFile, """LUDateLHU" & i + 1 & """ =""" & dTime.Year & dTime.Month.ToString.PadLeft(2, "0"c) & dTime.Day.ToString.PadLeft(2, "0"c) & """")
                    Next
                End If
            Else
                ' Same line as the non-empty case, so readers can rely on it either way.
                WriteLineTextFile(wrFile, """NFileLiveUpdate""=""" & 0 & """")
            End If
            'close file
            wrFile.Flush()  'force writing on file
            ' Only this normal path closes the writer.
            wrFile.Close()  'close file
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes one line through the shared writer. Only write errors are swallowed here; errors in
    ''' building the text happen in the caller and reach its handler.
    ''' </summary>
    Private Sub WriteLineTextFile(ByRef stwr As StreamWriter, ByVal strText As String)
        Try
            stwr.Write(strText)
            stwr.WriteLine()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the MD5 hash of the ASCII bytes of sPsw as 32 lowercase hexadecimal characters, or
    ''' Nothing if an exception occurs.
    ''' </summary>
    Private Function CriptaPwd(ByVal sPsw As String) As String
        Try
            Dim i As Integer = 0
            Dim retPsw As String
            Dim bArrayIn() As Byte
            Dim bArrayOut() As Byte
            Dim oHex As System.Text.StringBuilder
            ' ASCII encoding turns any non-ASCII character into "?" before hashing.
            bArrayIn = System.Text.Encoding.ASCII.GetBytes(sPsw)
            Dim md5Hasher As System.Security.Cryptography.MD5
            md5Hasher = New System.Security.Cryptography.MD5CryptoServiceProvider()
            bArrayOut = md5Hasher.ComputeHash(bArrayIn)
            oHex = New System.Text.StringBuilder(bArrayOut.Length)
            For i = 0 To bArrayOut.Length - 1
                ' Each of the 16 hash bytes becomes two hex digits; for example, 0x0A gives "0A".
                oHex.Append(bArrayOut(i).ToString("X2"))
            Next
            ' Lowered so that the result is always lowercase hex, e.g. "0a".
            retPsw = oHex.ToString().ToLower()
            Return retPsw
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' This probes a public site, so that "no network" (state 25) can be told apart from a failure
    ''' of the licence service (21, 26). It waits 10000 ms when no /TIMEOUT is given, leaving
    ''' lTimeout at 0 so that the service calls made afterwards apply their own defaults.
    ''' </summary>
    Function ConnectionOn() As Boolean
        ' Built outside the Try, so a malformed URL in settings escapes to Main's empty Catch; the
        ' file is still written.
        Dim url As New Uri(My.Settings.UrlConnectionOn)
        Dim response As Net.WebResponse = Nothing
        Dim checkConnection As Net.WebRequest = System.Net.WebRequest.Create(url)
        Try
            ' lTimeout is already in milliseconds here, because Main converted it before this
            ' call.
            checkConnection.Timeout = If(lTimeout = 0, 10000, lTimeout)
            ' Only success matters; the response body is never read and is closed at once.
            response = checkConnection.GetResponse()
            response.Close()
            checkConnection = Nothing
            Return True
        Catch webEx As System.Net.WebException
            ' Covers every WebException from the probe, including timeouts and HTTP error
            ' statuses; all of them are reported as 25.
            lResultState = 25
            strMessage = strMessage & " WebException in ConnectionOn(): " & webEx.Message & " status:" & webEx.Status
            ' An HTTP error still carries a response, which is recorded and closed here.
            If Not webEx.Response Is Nothing Then
                strMessage = strMessage & " response: " & webEx.Response.ToString()
                webEx.Response.Close()
            End If
            strMessageShow = "Impossibile connettersi alla rete : " & webEx.Status
            Return False
        Catch protEx As System.Net.ProtocolViolationException
            lResultState = 24
            strMessage = strMessage & " ProtocolViolationException in ConnectionOn(): " & protEx.Message
            strMessageShow = "Impossibile connettersi alla rete : Protocoll Error"
            Return False
        Catch ex As Exception
            ' Closes a response that was obtained before a later failure.
            If Not response Is Nothing Then response.Close()
            checkConnection = Nothing
            lResultState = 23
            strMessage = strMessage & " Geniric Exception in ConnectionOn() " & ex.Message
            strMessageShow = "Impossibile connettersi alla rete : Generic Error"
            Return False
        End Try
    End Function
End Module
