<%@ Control Language="VB" EnableViewState="false" Inherits="CompanyApplicationServicesmaster" %>
