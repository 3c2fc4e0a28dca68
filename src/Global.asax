<%@ Application Language="VB" %>
