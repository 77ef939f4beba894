<%@ Control Language="VB" EnableViewState="false" Inherits="Companymaster" %>
