<%@ Page Language="C#" AutoEventWireup="false" Inherits="XCProDemo_aspnet.frmWatermarks" %>
<!DOCTYPE html>
<html>
<head><title>Add watermark</title></head>
<body>
<h2>Add watermark</h2>
<form id="frmWatermarks" method="post" runat="server" enctype="multipart/form-data">
<table>
<tr><td>PDF file:</td><td><input type="file" id="inpBrowse" runat="server" /> <asp:Button id="btnAdd" runat="server" Text="Upload" /></td></tr>
<tr><td>Uploaded:</td><td><asp:TextBox id="txtInputPDF" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Pages:</td><td><asp:TextBox id="txtPagesCnt" runat="server" ReadOnly="True" /></td></tr>
<tr><td>Type:</td><td><asp:RadioButtonList id="rdoWaterType" runat="server" AutoPostBack="True" RepeatDirection="Horizontal"><asp:ListItem Selected="True">Text</asp:ListItem><asp:ListItem>Image</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>Angle:</td><td><asp:TextBox id="txtAngle" runat="server" ReadOnly="True" /> <asp:Button id="btnAngleUp" runat="server" Text="+90" /> <asp:Button id="btnAngleDown" runat="server" Text="-90" /> <asp:Label id="lblAngle" runat="server" Text="" /></td></tr>
<tr><td colspan="2"><asp:Panel id="pnlWaterText" runat="server"><div id="divWaterTextOptions" runat="server"><table><tr><td>Text:</td><td><asp:TextBox id="txtWaterText" runat="server" /></td></tr><tr><td>Font:</td><td><asp:ListBox id="lstFonts" runat="server" Rows="5" /></td></tr><tr><td>Mode:</td><td><asp:ListBox id="lstTextMode" runat="server" Rows="4" /></td></tr><tr><td>Font size:</td><td><asp:TextBox id="txtFontSize" runat="server" /></td></tr><tr><td>Line width:</td><td><asp:TextBox id="txtLineWidth" runat="server" /></td></tr><tr><td><asp:Label id="lblFontColor" runat="server" Text="Colour (RRGGBB):" /></td><td><asp:TextBox id="txtFontColor" runat="server" Text="000000" /> <asp:Button id="btnColor" runat="server" Text="..." OnClientClick="return false;" /></td></tr></table></div></asp:Panel></td></tr>
<tr><td colspan="2"><asp:Panel id="pnlWaterImage" runat="server"><div id="divImageTextOptions" runat="server"><table><tr><td>Image:</td><td><input type="file" id="inpWaterImage" runat="server" /> <asp:Button id="btnWaterImageAdd" runat="server" Text="Upload" /></td></tr><tr><td>Uploaded:</td><td><asp:TextBox id="txtWaterImageFile" runat="server" ReadOnly="True" /></td></tr></table></div><div id="divWaterImageOptions" runat="server"><table><tr><td>Pages:</td><td><asp:TextBox id="txtImagePagesCount" runat="server" ReadOnly="True" /></td></tr><tr><td>Page number:</td><td><asp:TextBox id="txtImagePageNumber" runat="server" /></td></tr><tr><td>Width:</td><td><asp:TextBox id="txtImageWidth" runat="server" /></td></tr><tr><td>Height:</td><td><asp:TextBox id="txtImageHeight" runat="server" /></td></tr><tr><td colspan="2"><asp:CheckBox id="chkImageKeepAspect" runat="server" Text="Keep aspect ratio" Checked="True" /></td></tr></table></div></asp:Panel></td></tr>
<tr><td colspan="2"><asp:CheckBox id="chkTransparency" runat="server" Text="50% transparency" /></td></tr>
<tr><td>Pages:</td><td><asp:RadioButtonList id="rdoWaterPlace" runat="server" RepeatDirection="Horizontal"><asp:ListItem Selected="True">All</asp:ListItem><asp:ListItem>Even</asp:ListItem><asp:ListItem>Odd</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>Place:</td><td><asp:RadioButtonList id="rdoWaterOrder" runat="server" RepeatDirection="Horizontal"><asp:ListItem Selected="True">Foreground</asp:ListItem><asp:ListItem>Background</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td></td><td><asp:TextBox id="txtInput" runat="server" Visible="False" /><asp:RadioButtonList Visible="False" id="rdoPlace" runat="server" RepeatDirection="Horizontal"></asp:RadioButtonList></td></tr>
<tr><td colspan="2"><asp:Button id="btnOK" runat="server" Text="OK" /> <asp:Button id="btnReturn" runat="server" Text="Return" /></td></tr>
<tr><td colspan="2"><asp:Label id="lblStatus" runat="server" Text="" /></td></tr>
</table>
</form>
</body>
</html>
