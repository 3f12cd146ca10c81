<%@ WebService Language="vb" CodeBehind="ListSearch.asmx.vb" Class="AJAXEnabledWebApplication1.ListSearch" %>
