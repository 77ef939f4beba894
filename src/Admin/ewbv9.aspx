<%@ Page Language="VB" AutoEventWireup="true" CodeFile="ewbv9.aspx.vb" Inherits="ewbv9" CodePage="65001" %>
