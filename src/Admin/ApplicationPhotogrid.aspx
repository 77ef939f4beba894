<%@ Page Language="VB" AutoEventWireup="true" CodeFile="ApplicationPhotogrid.aspx.vb" Inherits="ApplicationPhotogrid" CodePage="65001" %>
