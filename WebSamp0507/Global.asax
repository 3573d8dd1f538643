<%@ Application Codebehind="Global.asax.vb" Inherits="WebSamp0507.Global" %>
