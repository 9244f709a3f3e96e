<%@ Page Language="C#" Inherits="ProgressBar._Default" %>
<form id="form1" runat="server"></form>
</body>
</html>
