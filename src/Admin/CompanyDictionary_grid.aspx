<%@ Page Language="VB" AutoEventWireup="true" Inherits="ASP.CompanyDictionarygrid" CodePage="65001" %>
