<%@ Page %>
<%@ Register TagPrefix="cc1" Namespace="ScriptingControlCtrlVB" Assembly="ScriptingControlCtrlVB" %>
<html>
<body>
  <form id="Form1" runat="server">
    <cc1:ScriptingControlCtrlVB id="ScriptingControlCtrlVB1" runat="server" />
  </form>
</body>
</html>
