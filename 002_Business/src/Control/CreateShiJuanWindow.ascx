<%@ Control Language="vb" AutoEventWireup="true" CodeBehind="CreateShiJuanWindow.ascx.vb"
    Inherits="Control_CreateShiJuanWindow" %>
