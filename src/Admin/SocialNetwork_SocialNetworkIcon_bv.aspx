<%@ Page Language="VB" AutoEventWireup="true" CodeFile="SocialNetwork_SocialNetworkIcon_bv.aspx.vb" Inherits="SocialNetwork_SocialNetworkIcon_bv" CodePage="65001" %>
