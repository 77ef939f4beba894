<%@ Page Language="VB" AutoEventWireup="true" CodeFile="ewlookup9.aspx.vb" Inherits="ewlookup9" CodePage="65001" %>
