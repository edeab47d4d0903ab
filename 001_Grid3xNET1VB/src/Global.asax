<%@ Application Inherits="Grid3xNET1VB.Global" %>
