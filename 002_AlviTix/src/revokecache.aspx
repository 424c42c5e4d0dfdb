<%@ Page Language="C#" AutoEventWireup="false" Inherits="AlviTix.revokecache" %>
<html>
<head><title>Revoke cache</title></head>
<body>
<form runat="server"><asp:Label id="Info" runat="server" /></form>
</body>
</html>
