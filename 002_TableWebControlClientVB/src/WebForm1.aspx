<%@ Page AutoEventWireup="false" Inherits="TableWebControlClientVB.WebForm1" %>
<%@ Register TagPrefix="cc1" Namespace="TableWebControlCtrlVB" Assembly="TableWebControlCtrlVB" %>
<html>
<body>
  <form id="Form1" runat="server">
    <cc1:TableWebControlCtrlVB id="TableWebControlCtrlVB1" runat="server" />
    <asp:Label id="Label1" runat="server" />
  </form>
</body>
</html>
