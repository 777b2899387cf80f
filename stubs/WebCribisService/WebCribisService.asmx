<%-- Stand-in for the licensing service WebCribisServiceClass: the class is in bin/LicensingStub.dll. --%>
<%@ WebService Language="VB" Class="LicensingStub.WebCribisServiceClass" %>
