<%@ WebService Language="VB" Class="DBBaseWebService.WebService, DBBaseWebService" %>
