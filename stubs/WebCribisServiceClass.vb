' Stand-in for the licensing service WebCribisServiceClass
' (/WebCribisService/WebCribisService.asmx): it refuses every request.
<WebService([Namespace]:="http://www.licensing.example/")>
Public Class WebCribisServiceClass
    Inherits WebService

    <WebMethod()>
    Public Function SOLNONEXRequestInviaEmail(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strOggettoEmail As String, ByVal strTestoEmail As String, ByVal strEmail As String) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestInviaEmail", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strOggettoEmail, strTestoEmail, strEmail})
    End Function

    <WebMethod()>
    Public Function SOLNONEXRequestAddUserTenant(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSoc As String, ByVal strPiva As String, ByVal strEmail As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestAddUserTenant", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSoc, strPiva, strEmail, strRive, strCodProd, strTipoChiave, lCodRelease}, Nothing, strCodProd, strPiva, lCodRelease)
    End Function

    <WebMethod()>
    Public Function SOLNONEXRequestKeyDemo(ByVal strUseKey As String, ByVal strIP As String, ByVal strNomePC As String, ByVal strAccountWindows As String, ByVal strSistOp As String, ByVal strRagSocCli As String, ByVal strCittaCli As String, ByVal strPivaCli As String, ByVal strEmailCli As String, ByVal strTelCli As String, ByVal strRive As String, ByVal strCodProd As String, ByVal strTipoChiave As String, ByVal lCodRelease As Integer) As ServiceWLS.ResultKey
        Return Refuse("SOLNONEXRequestKeyDemo", {strUseKey, strIP, strNomePC, strAccountWindows, strSistOp, strRagSocCli, strCittaCli, strPivaCli, strEmailCli, strTelCli, strRive, strCodProd, strTipoChiave, lCodRelease}, Nothing, strCodProd, strPivaCli, lCodRelease)
    End Function
End Class
