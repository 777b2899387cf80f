<%-- Stand-in for the licensing service WLService: the class is in bin/LicensingStub.dll. --%>
<%@ WebService Language="VB" Class="LicensingStub.WLService" %>
