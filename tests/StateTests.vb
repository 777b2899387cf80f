''' <summary>Failures found before any licensing service answers, reported as states 20 to 26.</summary>
Public Class StateTests
    <Fact>
    Public Sub BadArgumentWritesState20AndCallsNoService()
        Dim r = Runner.Run({"/METHOD=ACTIVATE", "/RELEASE=abc"})
        Assert.Equal("20", r("State"))
        Assert.Equal("Errore nei parametri di input", r("MessageShow").Trim())
        Assert.DoesNotContain("ConnectionOn", r("Message"))
    End Sub

    <Fact>
    Public Sub NetworkDownWritesState25()
        Dim r = Runner.Run({"/METHOD=ACTIVATE"})
        Assert.Equal("25", r("State"))
        Assert.StartsWith("Impossibile connettersi alla rete", r("MessageShow"))
    End Sub
End Class
