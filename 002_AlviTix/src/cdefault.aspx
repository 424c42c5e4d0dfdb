<%@ Page Language="C#" AutoEventWireup="false" Inherits="AlviTix.Cdefault" %>
<html>
<head><title>AlviTix</title></head>
<body>
<h1>AlviTix</h1>
<ul>
<li><a href="opportunity_management.aspx">Opportunity entry</a></li>
<li><a href="revokecache.aspx">Revoke the customization cache</a></li>
</ul>
</body>
</html>
