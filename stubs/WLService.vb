' Stand-in for the licensing service WLService (/WebLiveService/WLService.asmx): it refuses every
' request.
<WebService([Namespace]:="http://www.licensing.example/")>
Public Class WLService
    Inherits WebService

    <WebMethod()>
    Public Function SOLNONEXRequestActivate(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestActivate", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease}, strMatricola, strCodProd, strPiva, lCodRelease)
    End Function

    <WebMethod()>
    Public Function SOLNONEXRequestUseKey(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lCodRelease As Integer) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestUseKey", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lCodRelease}, strMatricola, strCodProd, strPiva, lCodRelease)
    End Function

    <WebMethod()>
    Public Function SOLNONEXRequestKeyDemo(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSocCli As String, ByVal strCittaCli As String, ByVal strPivaCli As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestKeyDemo", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSocCli, strCittaCli, strPivaCli, strEmailCli, strTelCli, strRive, strCodProd, strTipoChiave, lCodRelease}, Nothing, strCodProd, strPivaCli, lCodRelease)
    End Function

    <WebMethod()>
    Public Function SOLNONEXRequestLiveUpdateGet(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strMatricola As String, ByVal strCodProd As String, ByVal strPiva As String, ByVal lIDRilascio As Integer, ByVal strDateLHU As String, ByVal strTipo As String, ByVal bOpzionali As Boolean, ByVal bGravi As Boolean) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestLiveUpdateGet", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strMatricola, strCodProd, strPiva, lIDRilascio, strDateLHU, strTipo, bOpzionali, bGravi}, strMatricola, strCodProd, strPiva)
    End Function
End Class
