<%@ WebService Language="VB" CodeBehind="WebService.asmx.vb" Class="Business.WebService" %>
