<%@ Page Language="VB" AutoEventWireup="true" CodeFile="CompanyTermsDictionarygrid.aspx.vb" Inherits="CompanyTermsDictionarygrid" CodePage="65001" %>
