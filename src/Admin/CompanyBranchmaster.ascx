<%@ Control Language="VB" EnableViewState="false" Inherits="CompanyBranchmaster" %>
