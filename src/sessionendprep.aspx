<%@ Page Language="VB" AutoEventWireup="false" CodeFile="sessionendprep.aspx.vb" Inherits="sessionendprep" %>

<!DOCTYPE html>

<%@ Import Namespace="Telerik.Web.UI" %>
<%@ Import Namespace="System.Web.UI" %>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <link rel="stylesheet" type="text/css" href="~/App_Themes/stylesheet-8000.css" />
    <title></title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
</head>

<body>
    <form id="form1" runat="server">
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
    <script type="text/javascript">
        function pageLoad() {
            top.document.location.href = '/loggedout.aspx';
    }
</script>
</telerik:RadCodeBlock>
<telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <div>
    </div>
    </form>
</body>
</html>
