' Stand-in for the licensing services: the answer that every operation gives.
''' <summary>
''' A licence server's stand-in refuses every request: it never returns a key, module list or
''' expiry date. Message names the operation and the arguments it received, in order.
''' </summary>
Public Module Refusal
    Public Function Refuse(operation As String, args As Object(), Optional matricola As String = Nothing, Optional prodotto As String = Nothing, Optional partitaIva As String = Nothing, Optional release As Integer = 0) As ServiceWLS.ResultKey
        Dim answer As New ServiceWLS.ResultKey
        answer.State = 1
        answer.Message = operation & "(" & String.Join(", ", args) & ")"
        answer.MessageShow = "Richiesta rifiutata dal servizio di licenza"
        answer.Matricola = matricola
        answer.Prodotto = prodotto
        answer.PartitaIva = partitaIva
        answer.Release = release
        Return answer
    End Function
End Module
