<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmMain" %>
<!DOCTYPE html>
<html>
<head><title>PDF toolbox</title></head>
<body>
<h2>PDF toolbox</h2>
<form id="frmMain" method="post" runat="server">
<table>
<tr><td colspan="2"><asp:RadioButtonList id="rdoList" runat="server"><asp:ListItem Selected="True">Merge files</asp:ListItem><asp:ListItem>Optimization</asp:ListItem><asp:ListItem>Extract pages</asp:ListItem><asp:ListItem>Extract images</asp:ListItem><asp:ListItem>Page information</asp:ListItem><asp:ListItem>Rotate page</asp:ListItem><asp:ListItem>Add watermark</asp:ListItem><asp:ListItem>Reset PDF version</asp:ListItem><asp:ListItem>Page operations</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td colspan="2"><asp:CheckBox id="chkRun" runat="server" Text="Open the result" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnNext" runat="server" Text="Next &gt;" /> <asp:Button id="btnClose" runat="server" Text="Close" OnClientClick="window.close(); return false;" /></td></tr>
</table>
</form>
</body>
</html>
