<%@ Application Inherits="NewMsgBoxAsp.Global" %>
