<%@ Page Language="C#" AutoEventWireup="false" Inherits="AlviTix.opportunity_management" %>
<html>
<head><title>Opportunity</title></head>
<body>
<form runat="server">
<div id="ErrorTagID" runat="server"></div>
<table>
<tr><td>Account</td><td><input type="text" id="Account" runat="server" /></td></tr>
<tr><td>Name</td><td><input type="text" id="Name" runat="server" /></td></tr>
<tr><td>Street</td><td><input type="text" id="StreetVal" runat="server" /></td></tr>
<tr><td>City</td><td><input type="text" id="CityVal" runat="server" /></td></tr>
<tr><td>State</td><td><input type="text" id="StateVal" runat="server" /></td></tr>
<tr><td>Zip</td><td><input type="text" id="ZipVal" runat="server" /></td></tr>
<tr><td><span id="CCType" runat="server"></span></td><td><select id="CustType" runat="server">
<option>Enterprise</option><option>Small Business</option><option>Consumer</option></select></td></tr>
<tr><td>Sales stage</td><td><select id="SalesStage" runat="server">
<option>1</option><option>2</option><option>3</option><option>4</option><option>5</option></select></td></tr>
<tr><td><span id="Revenuetag" runat="server"></span></td><td><input type="text" id="Revenue" runat="server" />
<select id="RevenueCurrencyCode" runat="server"><option>USD</option><option>EUR</option></select></td></tr>
<tr><td><span id="dtitle" runat="server"></span></td><td><textarea id="Description" runat="server"></textarea></td></tr>
</table>
<input type="image" id="Save" src="images/save.gif" alt="Save" runat="server" />
</form>
</body>
</html>
