<%@ Page %>
<%@ Register TagPrefix="cc1" Namespace="WebControlLibrary1" Assembly="WebControlLibrary1" %>
<html>
<body>
  <form id="Form1" runat="server">
    <cc1:WebCustomControl1 id="WebCustomControl11" runat="server" Rows="3" Columns="3" />
  </form>
</body>
</html>
