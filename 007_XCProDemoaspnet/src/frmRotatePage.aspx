<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmRotatePage" %>
<!DOCTYPE html>
<html>
<head><title>Rotate page</title></head>
<body>
<h2>Rotate page</h2>
<form id="frmRotatePage" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Page:</td><td><asp:TextBox id="txtPageNum" runat="server" /></td></tr>
<tr><td>Angle:</td><td><asp:DropDownList id="cmbAngle" runat="server"><asp:ListItem Selected="True">90</asp:ListItem><asp:ListItem>180</asp:ListItem><asp:ListItem>270</asp:ListItem></asp:DropDownList></td></tr>
<tr><td colspan="2"><asp:Button id="btnProcess" runat="server" Text="Rotate" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
