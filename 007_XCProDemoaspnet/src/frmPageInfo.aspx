<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmPageInformation" %>
<!DOCTYPE html>
<html>
<head><title>Page information</title></head>
<body>
<h2>Page information</h2>
<form id="frmPageInfo" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td><asp:Label id="lblBrowseFile" runat="server" Text="PDF file:" /></td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" /></td></tr>
<tr><td>Page:</td><td><asp:TextBox id="txtPageNum" runat="server" /> <asp:Button id="btnPageNum" runat="server" Text="Show" /></td></tr>
<tr><td>Box:</td><td><asp:DropDownList id="cmbCoord" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
<tr><td>Left:</td><td><asp:TextBox id="txtLeft" runat="server" /></td></tr>
<tr><td>Top:</td><td><asp:TextBox id="txtTop" runat="server" /></td></tr>
<tr><td>Right:</td><td><asp:TextBox id="txtRight" runat="server" /></td></tr>
<tr><td>Bottom:</td><td><asp:TextBox id="txtBottom" runat="server" /></td></tr>
<tr><td>Rotation:</td><td><asp:TextBox id="txtRotateAngle" runat="server" /></td></tr>
<tr><td>Title:</td><td><asp:TextBox id="txtTitle" runat="server" /></td></tr>
<tr><td>Author:</td><td><asp:TextBox id="txtAuthor" runat="server" /></td></tr>
<tr><td>Subject:</td><td><asp:TextBox id="txtSubject" runat="server" /></td></tr>
<tr><td>Keywords:</td><td><asp:TextBox id="txtKeywords" runat="server" /></td></tr>
<tr><td>Creator:</td><td><asp:TextBox id="txtCreator" runat="server" /></td></tr>
<tr><td>Producer:</td><td><asp:TextBox id="txtProducer" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
