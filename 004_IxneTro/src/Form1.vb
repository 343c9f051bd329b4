''' <summary>
''' Hosts a Windows Forms front end that gathers FTP or HTTP upload settings and passes them to the
''' NetLib transfer API. The constructor adds an "About..." entry to the window's system menu, and
''' WndProc opens frmAbout when that entry is chosen. The radio buttons and check boxes record the
''' chosen service in m_nType and enable only the controls that apply to it. On Upload, DoUpload
''' copies the control values into fixed byte buffers, calls the NetLib calls in order (Init, then
''' fields and headers for HTTP, then AddFile and Send), and always frees the session once Init has
''' succeeded. btnUpload_Click then turns the result code into status text.
''' </summary>
Public Class Form1
#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim iSysMenu As Integer
        iSysMenu = GetSystemMenu(Handle.ToInt32, 0)
        ' Adds a tab-text item with these flags ahead of the About entry, so that entry stands
        ' apart from the standard system commands.
        AppendMenu(iSysMenu, &HA00, 0, vbTab)
        AppendMenu(iSysMenu, 0, 666, "About...")

    End Sub

    Private Declare Function GetSystemMenu Lib "user32.dll" (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer
    Private Declare Function AppendMenu Lib "user32.dll" (ByVal hMenu As Integer, ByVal Flagsw As Integer, ByVal IDNewItem As Integer, ByVal lpNewItem As String) As Integer
    Protected Overloads Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        ' Check for the event WM_SYSCOMMAND that takes place when you
        ' click on a menu item, or click on a system menu command (close, minimize..)
        If m.Msg = &H112 Then
            Dim frm As frmAbout
            ' 666 is the command ID given to the "About..." item in the constructor, so other
            ' system commands pass through untouched.
            If (m.WParam.ToInt32 = 666) Then
                frm = New frmAbout
                frm.ShowDialog(Me)
                frm.Dispose()

            End If
        End If
    End Sub

#End Region

#Region " Form members "

	''' <summary>
	''' Set only by the FTP and HTTP radio handlers; DoUpload treats every value other than
	''' Service_FTP as HTTP.
	''' </summary>
	Private m_nType As NetLib.NXC_Services

#Region " Main Form "

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

#End Region

#Region " Menu handlers "

	Private Sub ShowFtp(ByVal bEnable As Boolean)
		Me.chkPassiveMode.Enabled = bEnable

		' The form field name is only enabled for HTTP; for FTP it stays disabled but is still
		' passed to AddFile.
		Me.lblField.Enabled = Not bEnable
		Me.txtField.Enabled = Not bEnable

		Me.chkUseProxy.Enabled = Not bEnable
		ShowProxyServer(Not bEnable)

	End Sub

	Private Sub ShowDefProxySettings(ByVal bEnable As Boolean)
		Me.lblProxyAddress.Enabled = bEnable
		Me.txtProxyAddress.Enabled = bEnable

		Me.lblProxyPort.Enabled = bEnable
		Me.udProxyPort.Enabled = bEnable
	End Sub

	Private Sub ShowProxyServer(ByVal bEnable As Boolean)
		' Each proxy control also needs chkUseProxy ticked, so turning HTTP on leaves them
		' disabled until a proxy is requested.
		Me.chkUseDefProxySet.Enabled = bEnable And Me.chkUseProxy.Checked
		Me.lblProxyUser.Enabled = bEnable And Me.chkUseProxy.Checked
		Me.txtProxyUser.Enabled = bEnable And Me.chkUseProxy.Checked
		Me.lblProxyPassword.Enabled = bEnable And Me.chkUseProxy.Checked
		Me.txtProxyPassword.Enabled = bEnable And Me.chkUseProxy.Checked

		' Address and port are enabled only when a proxy is used and the preconfigured settings
		' are not, e.g. HTTP + proxy + default unticked.
		Me.ShowDefProxySettings(bEnable And Not Me.chkUseDefProxySet.Checked And Me.chkUseProxy.Checked)
	End Sub

	Private Sub rdoFTP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFTP.CheckedChanged
		Me.ShowFtp(True)

		m_nType = NetLib.NXC_Services.Service_FTP
	End Sub

	Private Sub rdoHTTP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoHTTP.CheckedChanged
		Me.ShowFtp(False)

		m_nType = NetLib.NXC_Services.Service_HTTP
	End Sub

	Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
		Dim dlg As AddItemDlg
		dlg = New AddItemDlg("Name", "Value")

		If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog(Me) Then
			Dim item As ListViewItem
			item = Me.lstForm.Items.Add(dlg.ItemName)
			item.SubItems.Add(dlg.ItemValue)
		End If
	End Sub

	Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
		' remove the current element from form params
		If Me.lstForm.SelectedItems.Count > 0 Then
			' Only the first selected row is removed, even when several rows are selected.
			Me.lstForm.Items.RemoveAt(Me.lstForm.SelectedItems(0).Index)
		End If
	End Sub

	Private Sub btnHeaderAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderAdd.Click
		Dim dlg As AddItemDlg
		dlg = New AddItemDlg("Header", "Value")

		If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog(Me) Then
			Dim item As ListViewItem
			item = Me.lstHttpHeaders.Items.Add(dlg.ItemName)
			item.SubItems.Add(dlg.ItemValue)
		End If
	End Sub

	Private Sub btnHeaderRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderRemove.Click
		' remove the current element from http headers
		If Me.lstHttpHeaders.SelectedItems.Count > 0 Then
			Me.lstHttpHeaders.Items.RemoveAt(Me.lstHttpHeaders.SelectedItems(0).Index)
		End If
	End Sub

	Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
		If System.Windows.Forms.DialogResult.OK = Me.openFileDlg.ShowDialog(Me) Then
			Me.txtFile.Text = Me.openFileDlg.FileName
		End If
	End Sub

#End Region

#End Region

#Region " TextApi Helpers "

	''' <summary>
	''' Appends to ret, not replaces it, one character per byte up to the first zero byte or the
	''' array end; callers pass an empty string.
	''' </summary>
	Public Sub Bytes2StringA(ByRef ret As String, ByVal bytes As Byte())
		Dim i As Integer
		For i = 0 To bytes.Length - 1
			If bytes(i) = 0 Then
				Return
			End If

			ret += ChrW(bytes(i))
		Next
	End Sub

	''' <summary>
	''' Copies one byte per character with no terminator, relying on the array arriving zero-filled.
	''' Text longer than the array, or a character above 255, throws.
	''' </summary>
	Public Sub String2BytesA(ByVal arr As Byte(), ByVal [text] As String)
		Dim i As Integer
		For i = 0 To text.Length - 1
			arr(i) = CByte(AscW(text(i)))
		Next
	End Sub

#End Region

#Region " Uploader "

	''' <summary>
	''' Returns 0 on success or the first non-zero NetLib code; a failed Init returns before any
	''' Free.
	''' </summary>
	Private Function DoUpload() As Integer
		Dim nRet As Integer
		Dim pSession As Integer
		Dim si As New NetLib.NXC_ServerInfoA()
		Dim pi As New NetLib.NXC_ProxyInfoA()
		si.dwSize = System.Runtime.InteropServices.Marshal.SizeOf(si)
		pi.dwSize = System.Runtime.InteropServices.Marshal.SizeOf(pi)
		Dim pt As NetLib.NXC_ProxyTypes = NetLib.NXC_ProxyTypes.ProxyType_Direct
		Dim nFlags As Integer = 0

		' VB bounds are inclusive, so this holds 257 bytes. An address like "ftp.x" fills indexes
		' 0–4 and index 5 stays 0 as the terminator.
		si.szServerAddress = New Byte(256) {}
		si.szUser = New Byte(128) {}
		si.szPassword = New Byte(128) {}

		pi.szServerAddress = New Byte(256) {}
		pi.szUser = New Byte(128) {}
		pi.szPassword = New Byte(128) {}

		String2BytesA(si.szServerAddress, Me.txtAddress.Text)
		si.nPort = CType(Me.udPort.Value, Integer)

		String2BytesA(si.szUser, Me.txtAccountName.Text)
		String2BytesA(si.szPassword, Me.txtPassword.Text)

		si.serviceType = NetLib.NXC_Services.Service_FTP

		' Proxy data is filled only for HTTP with a proxy ticked; otherwise pt stays Direct and pi
		' holds only zeroed buffers.
		If Not (Me.m_nType = NetLib.NXC_Services.Service_FTP) Then
			si.serviceType = NetLib.NXC_Services.Service_HTTP

			' Setup the proxy server here
			If Me.chkUseProxy.Checked Then
				If Me.chkUseDefProxySet.Checked Then
					pt = NetLib.NXC_ProxyTypes.ProxyType_PreConfig
				Else
					pt = NetLib.NXC_ProxyTypes.ProxyType_Proxy
				End If

				String2BytesA(pi.szServerAddress, Me.txtProxyAddress.Text)
				pi.nPort = CType(Me.udProxyPort.Value, Integer)
				String2BytesA(pi.szUser, Me.txtProxyUser.Text)
				String2BytesA(pi.szPassword, Me.txtProxyPassword.Text)
			End If
		Else
			If Me.chkPassiveMode.Checked Then
				' Passive mode is only set for FTP.
				nFlags = nFlags Or NetLib.NXC_xTPSendFlags.SFlag_FTP_PassiveMode
			End If
		End If

		nRet = NetLib.NXC_xTP_Init(pSession, si, pt, pi)
		If nRet <> 0 Then
			Return nRet
		End If

		' we need to deal with HTTP's FORM here first
		Do
			If Not (Me.m_nType = NetLib.NXC_Services.Service_FTP) Then
				Dim i As Integer
				For i = 0 To Me.lstForm.Items.Count - 1
					' SubItems(1) exists because the add handlers always attach a value column to
					' each row.
					nRet = NetLib.NXC_xTP_SetFieldA(pSession, Me.lstForm.Items(i).Text, Me.lstForm.Items(i).SubItems(1).Text)
					If nRet <> 0 Then Exit Do
				Next i

				' set additional http headers
				For i = 0 To Me.lstHttpHeaders.Items.Count - 1
					nRet = NetLib.NXC_xTP_SetHeaderA(pSession, Me.lstHttpHeaders.Items(i).Text, Me.lstHttpHeaders.Items(i).SubItems(1).Text)
					If nRet <> 0 Then Exit Do
				Next i

			End If

			' add the actual file(s)
			nRet = NetLib.NXC_xTP_AddFileA(pSession, Me.txtField.Text, Me.txtFile.Text, Me.txtRemote.Text)
			If nRet <> 0 Then Exit Do

			' now, put all together and send it
			nRet = NetLib.NXC_xTP_Send(pSession, nFlags)
		Loop While (False)

		' nRet still holds the failing or final Send code when returned.
		NetLib.NXC_xTP_Free(pSession)
		Return nRet
	End Function

#End Region

#Region " Upload button handler + Cancel "

	Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
		Dim nRet, nLen As Integer
		Dim szStr As Byte()
		Dim szRes As String

		nRet = DoUpload()

		' format error if any
		szStr = Nothing
		' The first call with no buffer and length 0 asks only for the message length; the second
		' fills a buffer of nLen+2 bytes, so a zero terminator fits.
		nLen = NetLib.NXC_Err_FormatErrorCode(nRet, szStr, 0)

		Me.lblStatus.Text = "Result: "

		If nLen > 0 Then
			szStr = New Byte(nLen + 1) {}

			NetLib.NXC_Err_FormatErrorCode(nRet, szStr, nLen)
			szRes = ""
			Bytes2StringA(szRes, szStr)

			Me.lblStatus.Text += szRes

			szStr = Nothing
		Else
			' With no message text, 0 shows "OK"; any other code replaces the whole label with its
			' hex form, e.g. 5 gives "Error 0x5".
			If nRet = 0 Then
				Me.lblStatus.Text += "OK"
			Else
				Me.lblStatus.Text = String.Format("Error 0x{0:X}", nRet)
			End If
		End If
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

#End Region

#Region " Form-specific "

	Private Sub chkUseProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseProxy.CheckedChanged
		Me.ShowProxyServer(Me.chkUseProxy.Checked)
	End Sub

	Private Sub chkUseDefProxySet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefProxySet.CheckedChanged
		' Unticking the default-settings box enables the manual address and port.
		Me.ShowDefProxySettings(Not Me.chkUseDefProxySet.Checked)
	End Sub

#End Region

	Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		' Setting these at load fires the CheckedChanged handlers, so m_nType and control states
		' are initialised from their code.
		Me.chkUseDefProxySet.Checked = True
		Me.rdoFTP.Checked = True

	End Sub
End Class
