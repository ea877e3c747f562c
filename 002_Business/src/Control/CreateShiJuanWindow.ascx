<%@ Control Language="vb" AutoEventWireup="true" CodeBehind="CreateShiJuanWindow.ascx.vb"
    Inherits="Business.Control_CreateShiJuanWindow" %>
