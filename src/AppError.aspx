<%@ Page Inherits="AppError" %>
<!DOCTYPE html>
<html>
<head><title>Error</title></head>
<body><p><asp:Label ID="lblMessage" runat="server" /></p></body>
</html>
