<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmPDFVer" %>
<!DOCTYPE html>
<html>
<head><title>Reset PDF version</title></head>
<body>
<h2>Reset PDF version</h2>
<form id="frmPDFVer" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Current version:</td><td><asp:TextBox id="txtCurVer" runat="server" ReadOnly="True" /></td></tr>
<tr><td>New version:</td><td><asp:DropDownList id="cmbNewVer" runat="server"></asp:DropDownList></td></tr>
<tr><td colspan="2"><asp:Button id="btnOK" runat="server" Text="OK" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
