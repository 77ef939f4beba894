<%@ Page Language="VB" AutoEventWireup="true" CodeFile="login.aspx.vb" Inherits="login" CodePage="65001" %>
