<%@ Page Language="VB" AutoEventWireup="true" CodeFile="masterdetail.aspx.vb" Inherits="masterdetail" CodePage="65001" %>
