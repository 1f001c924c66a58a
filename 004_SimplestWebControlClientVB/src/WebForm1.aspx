<%@ Page AutoEventWireup="false" Inherits="SimplestWebControlClientVB.WebForm1" %>
<%@ Register TagPrefix="cc1" Namespace="SimplestWebControlVB" Assembly="SimplestWebControlVB" %>
<html>
<body>
  <cc1:SimplestWebControlCtrlVB id="SimplestWebControlCtrlVB1" runat="server" Text="Hello from SimplestWebControlCtrlVB" ForeColor="Red" />
</body>
</html>
