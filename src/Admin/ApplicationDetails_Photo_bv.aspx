<%@ Page Language="VB" AutoEventWireup="true" CodeFile="ApplicationDetails_Photo_bv.aspx.vb" Inherits="ApplicationDetails_Photo_bv" CodePage="65001" %>
