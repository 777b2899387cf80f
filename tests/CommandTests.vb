''' <summary>
''' Each command through the licensing services' stand-in, which refuses with State 1 and names the
''' operation and the arguments it received.
''' </summary>
<Collection("stand-in")>
Public Class CommandTests
    ''' <summary>
    ''' Runner splits the whole command line on spaces, so none of these values may contain one; the
    ''' trailing space lets the per-case switches follow directly. The four values come back as
    ''' arguments two to five of every expected message.
    ''' </summary>
    Private Const Caller As String = "/IP=caller-ip /NOMEPC=PC1 /ACCOUNT=user1 /SO=Linux "
    ''' <summary>What CriptaPwd sends for the program's use key: the MD5 of it in lower-case hex.</summary>
    Private Shared ReadOnly SentKey As String = Convert.ToHexStringLower(Security.Cryptography.MD5.HashData(Text.Encoding.ASCII.GetBytes("YOUR_WLS_SERVICE_KEY")))

    <Theory>
    <InlineData("ACTIVATE", "/MATRIC=M1 /PROD=P1 /PIVA=IT1 /RELEASE=2020", "SOLNONEXRequestActivate({0}, caller-ip, PC1, user1, Linux, M1, P1, IT1, 2020)")>
    <InlineData("USEKEY", "/MATRIC=M1 /PROD=P1 /PIVA=IT1 /RELEASE=2020", "SOLNONEXRequestUseKey({0}, caller-ip, PC1, user1, Linux, M1, P1, IT1, 2020)")>
    <InlineData("KEYDEMO", "/RAGSOC=Ditta /CITTA=Roma /PIVA=IT1 /EMAIL=a@b.example /TEL=06 /RIVE=R1 /PROD=P1 /TIPOCHIAVE=T1 /RELEASE=2020", "SOLNONEXRequestKeyDemo({0}, caller-ip, PC1, user1, Linux, Ditta, Roma, IT1, a@b.example, 06, R1, P1, T1, 2020)")>
    <InlineData("LIVEUPDATE", "/MATRIC=M1 /PROD=P1 /PIVA=IT1 /IDRILASCIO=7 /DATELHU=20240101 /TIPOAGG=X /OPZIONALI=S /GRAVI=N", "SOLNONEXRequestLiveUpdateGet({0}, caller-ip, PC1, user1, Linux, M1, P1, IT1, 7, 20240101, X, True, False)")>
    <InlineData("SENDMAIL", "/OGGETTOMAIL=Oggetto /TESTOMAIL=Testo /EMAIL=a@b.example", "SOLNONEXRequestInviaEmail({0}, caller-ip, PC1, user1, Linux, Oggetto, Testo, a@b.example)")>
    <InlineData("ADDUTENANT", "/RAGSOC=Ditta /PIVA=IT1 /EMAIL=a@b.example /RIVE=R1 /PROD=P1 /TIPOCHIAVE=T1 /RELEASE=2020", "SOLNONEXRequestAddUserTenant({0}, caller-ip, PC1, user1, Linux, Ditta, IT1, a@b.example, R1, P1, T1, 2020)")>
    Public Sub CommandGetsTheServicesRefusal(method As String, args As String, message As String)
        ' Runner adds /PATHFILE itself and reads the result file back as a name-to-value
        ' dictionary.
        Dim r = Runner.Run(("/METHOD=" & method & " " & Caller & args).Split(" "c))
        Assert.Equal("1", r("State"))
        ' String.Format puts the hashed key in place of {0}, so this also checks that the key is
        ' sent hashed rather than as plain text.
        Assert.Equal(String.Format(message, SentKey), r("Message"))
    End Sub

    <Fact>
    Public Sub ActivateFallsBackToTheStaticProxyWithoutACompiler()
        Dim r = Runner.Run({"/METHOD=ACTIVATE", "/MATRIC=M1"}, stubsOnPath:=False)
        Assert.Equal("1", r("State"))
        ' Only the start is checked, since the switches left out here give values that this test
        ' does not fix.
        Assert.StartsWith("SOLNONEXRequestActivate(" & SentKey, r("Message"))
    End Sub

    <Fact>
    Public Sub TimeoutIsGivenInSeconds()
        ' Five seconds are expected to come back as 5000 in CurrTimeout, which is the given value
        ' times 1000.
        Dim r = Runner.Run({"/METHOD=ACTIVATE", "/TIMEOUT=5"})
        Assert.Equal("1", r("State"))
        Assert.Equal("5000", r("CurrTimeout"))
    End Sub

    <Fact>
    Public Sub BusFieldsAreWrittenFromRelease2016()
        Dim r2016 = Runner.Run({"/METHOD=ACTIVATE", "/PROD=BUS", "/RELEASE=2016"})
        Assert.Equal("BUS", r2016("Prodotto"))
        Assert.True(r2016.ContainsKey("ItemAcquistati") AndAlso r2016.ContainsKey("MacroAcquistati") AndAlso r2016.ContainsKey("TipoKey"))
        Dim r2015 = Runner.Run({"/METHOD=ACTIVATE", "/PROD=BUS", "/RELEASE=2015"})
        Assert.Equal("BUS", r2015("Prodotto"))
        Assert.False(r2015.ContainsKey("ItemAcquistati") OrElse r2015.ContainsKey("MacroAcquistati") OrElse r2015.ContainsKey("TipoKey"))
    End Sub
End Class
