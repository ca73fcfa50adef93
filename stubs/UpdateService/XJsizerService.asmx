<%@ WebService Language="C#" Class="XJsizerWebService.UpdateService" %>
