<%@ Page Language="VB" AutoEventWireup="true" Inherits="ASP.CompanyApplicationServices_Archivegrid" CodePage="65001" %>
