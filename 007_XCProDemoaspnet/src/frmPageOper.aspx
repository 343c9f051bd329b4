<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmPageOper" %>
<!DOCTYPE html>
<html>
<head><title>Page operations</title></head>
<body>
<h2>Page operations</h2>
<form id="frmPageOper" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Operation:</td><td><asp:RadioButtonList id="rdoOper" runat="server" RepeatDirection="Horizontal"><asp:ListItem Selected="True">Remove page</asp:ListItem><asp:ListItem>Copy pages</asp:ListItem><asp:ListItem>Crop page</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>Page (from):</td><td><asp:TextBox id="txtFrom" runat="server" /></td></tr>
<tr><td>To page:</td><td><asp:TextBox id="txtTo" runat="server" /></td></tr>
<tr><td>Crop left, top, right, bottom:</td><td><asp:TextBox id="txtLeft" runat="server" /> <asp:TextBox id="txtTop" runat="server" /> <asp:TextBox id="txtRight" runat="server" /> <asp:TextBox id="txtBottom" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnProcess" runat="server" Text="Process" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
