<%@ Page Inherits="Apps_NoAccess" %>
<!DOCTYPE html>
<html>
<head><title>No access</title></head>
<body><form id="form1" runat="server"><p>You do not have access to this page.</p></form></body>
</html>
