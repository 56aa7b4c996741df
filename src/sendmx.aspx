<%@ Page AutoEventWireup="false" Inherits="sendmx" %>
<html>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
