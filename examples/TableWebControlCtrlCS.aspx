<%@ Page %>
<%@ Register TagPrefix="cc1" Namespace="TableWebControlCtrl" Assembly="TableWebControlCtrl" %>
<html>
<body>
  <form id="Form1" runat="server">
    <cc1:TableWebControlCtrlCS id="TableWebControlCtrlCS1" runat="server" />
  </form>
</body>
</html>
