''' <summary>Failures found by the program itself, reported as states 20 to 26.</summary>
<Collection("stand-in")>
Public Class StateTests
    <Fact>
    Public Sub BadArgumentWritesState20AndCallsNoService()
        ' The connection check's URL points at a closed port. State 20 together with no
        ' ConnectionOn in Message shows that the bad RELEASE stopped the program before any
        ' network check.
        Dim r = Runner.Run({"/METHOD=ACTIVATE", "/RELEASE=abc"}, New Dictionary(Of String, String) From {{"UrlConnectionOn", ClosedUrl}})
        Assert.Equal("20", r("State"))
        Assert.Equal("Errore nei parametri di input", r("MessageShow").Trim())
        Assert.DoesNotContain("ConnectionOn", r("Message"))
    End Sub

    <Fact>
    Public Sub NetworkDownWritesState25()
        ' Only the connection check's URL is closed here, and that alone gives state 25.
        Dim r = Runner.Run({"/METHOD=ACTIVATE"}, New Dictionary(Of String, String) From {{"UrlConnectionOn", ClosedUrl}})
        Assert.Equal("25", r("State"))
        Assert.StartsWith("Impossibile connettersi alla rete", r("MessageShow"))
    End Sub

    <Fact>
    Public Sub ServiceDownWritesState21()
        ' The connection check still uses its usual setting; only the service's address is closed,
        ' which gives state 21 instead of 25.
        Dim r = Runner.Run({"/METHOD=ACTIVATE"}, New Dictionary(Of String, String) From {{"IXRETRA_ServiceWLS_WLService", ClosedUrl}})
        Assert.Equal("21", r("State"))
        Assert.StartsWith("Impossibile connettersi a WLS", r("MessageShow"))
    End Sub

    <Fact>
    Public Sub LiveUpdateWithoutIdRilascioWritesState23()
        ' Without /IDRILASCIO the program reports state 23, and its MessageShow is fixed to the
        ' generic error text.
        Dim r = Runner.Run({"/METHOD=LIVEUPDATE"})
        Assert.Equal("23", r("State"))
        Assert.Equal("Impossibile connettersi a WLS : Generic Error", r("MessageShow"))
    End Sub
End Class
