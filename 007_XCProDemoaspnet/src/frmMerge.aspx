<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmMerge" %>
<!DOCTYPE html>
<html>
<head><title>Merge files</title></head>
<body>
<h2>Merge files</h2>
<form id="frmMerge" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>File 1:</td><td><input type="file" id="somename" runat="server" /></td></tr>
<tr><td>File 2:</td><td><input type="file" id="inpFile1" runat="server" /> <asp:Label id="lblFile1" runat="server" Text="" /></td></tr>
<tr><td>File 3:</td><td><input type="file" id="inpFile2" runat="server" /> <asp:Label id="lblFile2" runat="server" Text="" /></td></tr>
<tr><td>File 4:</td><td><input type="file" id="inpFile3" runat="server" /> <asp:Label id="lblFile3" runat="server" Text="" /></td></tr>
<tr><td>File 5:</td><td><input type="file" id="File2" runat="server" /></td></tr>
<tr><td>File 6:</td><td><input type="file" id="File3" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnProcess" runat="server" Text="Merge" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
