<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmExtractPages" %>
<!DOCTYPE html>
<html>
<head><title>Extract pages</title></head>
<body>
<h2>Extract pages</h2>
<form id="frmExtractPages" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>From page:</td><td><asp:TextBox id="txtFrom" runat="server" /></td></tr>
<tr><td>To page:</td><td><asp:TextBox id="txtTo" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnProcess" runat="server" Text="Extract" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
