<%@ Page Inherits="Apps_PolstFormView" %>
<!DOCTYPE html>
<html>
<head><title>POLST form</title></head>
<body>
<h1>POLST form of <asp:Label ID="lblName" runat="server" /></h1>
<p>Registry ID: <asp:Label ID="lblRegistryID" runat="server" /></p>
<p>Birth date: <asp:Label ID="lblBirthDate" runat="server" /></p>
<asp:HyperLink ID="hlBack" runat="server" />
</body>
</html>
