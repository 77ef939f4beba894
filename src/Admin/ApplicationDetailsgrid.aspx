<%@ Page Language="VB" AutoEventWireup="true" Inherits="ASP.ApplicationDetailsgrid" CodePage="65001" %>
