<%@ Control Language="VB" EnableViewState="false" Inherits="CompanyFAQmaster" %>
