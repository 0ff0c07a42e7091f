<%@ Page Language="vb" AutoEventWireup="false" Inherits="mybaconrecipe.TestPage" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Chart test</title>
    <script type="text/javascript" src="https://www.google.com/jsapi"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Literal ID="Literal1" runat="server" />
        <div id="chart_div"></div>
    </form>
</body>
</html>
