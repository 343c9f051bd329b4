<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmExtractImages" %>
<!DOCTYPE html>
<html>
<head><title>Extract images</title></head>
<body>
<h2>Extract images</h2>
<form id="frmExtractImages" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>From page:</td><td><asp:TextBox id="txtFrom" runat="server" /></td></tr>
<tr><td>To page:</td><td><asp:TextBox id="txtTo" runat="server" /></td></tr>
<tr><td>File prefix:</td><td><asp:TextBox id="txtImgPref" runat="server" /></td></tr>
<tr><td>Format:</td><td><asp:DropDownList id="cmbFmt" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
<tr><td colspan="2"><asp:CheckBox id="chkMulty" runat="server" Text="All images in one multipage file" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnProcess" runat="server" Text="Extract" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
