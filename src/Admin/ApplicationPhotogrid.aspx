<%@ Page Language="VB" AutoEventWireup="true" CodeFile="ApplicationPhoto_gridphp.aspx.vb" Inherits="ApplicationPhotogrid" CodePage="65001" %>
