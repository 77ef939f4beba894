<%@ Page Language="VB" AutoEventWireup="true" CodeFile="City_Photo_bv.aspx.vb" Inherits="City_Photo_bv" CodePage="65001" %>
