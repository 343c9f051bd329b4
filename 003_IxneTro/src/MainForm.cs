/*
 * Collects FTP or HTTP server, proxy, form-field, header and file settings and uploads one file
 * through NetLib calls. The radio buttons set m_nType and call ShowFtp, which passes the enable
 * state down through ShowProxyServer to ShowDefProxySettings, so which controls are usable always
 * follows the chosen mode and checkboxes. Upload runs DoUpload, which copies the text boxes into
 * fixed ANSI byte buffers, opens a NetLib handle, adds fields, headers and the file, sends, frees
 * the handle and returns an error code that btnUpload_Click turns into status text. The
 * constructor also adds an About entry to the system menu, which WndProc answers.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace IxneTro
{
	/// <summary>
	/// Summary description for MainForm.
	/// </summary>
	public class MainForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Window and menu handles are passed as int here, so they are narrowed with ToInt32 before
		/// the call.
		/// </summary>
		[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint="GetSystemMenu")]
		private static extern int GetSystemMenu(int hwnd, int bRevert);

		[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint="AppendMenu")]
		private static extern int AppendMenu(int hMenu, int Flagsw, int IDNewItem, string lpNewItem);
		/// <summary>
		/// Required designer variable.
		/// </summary>
		/// 
		private System.Windows.Forms.GroupBox grpServerInfo;
		private System.Windows.Forms.RadioButton rdoFTP;
		private System.Windows.Forms.CheckBox chkPassiveMode;
		private System.Windows.Forms.RadioButton rdoHTTP;
		private System.Windows.Forms.Label lblAddress;
		private System.Windows.Forms.TextBox txtAddress;
		private System.Windows.Forms.Label lblPort;
		private System.Windows.Forms.Label lblAccountName;
		private System.Windows.Forms.TextBox txtAccountName;
		private System.Windows.Forms.Label lblPassword;
		private System.Windows.Forms.TextBox txtPassword;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.ListView lstForm;
		private System.Windows.Forms.ColumnHeader clhField;
		private System.Windows.Forms.ColumnHeader clhValue;
		private System.Windows.Forms.Button btnAdd;
		private System.Windows.Forms.Button btnRemove;
		private System.Windows.Forms.GroupBox grpProxy;
		private System.Windows.Forms.CheckBox chkUseDefProxySet;
		private System.Windows.Forms.Label lblProxyAddress;
		private System.Windows.Forms.TextBox txtProxyAddress;
		private System.Windows.Forms.Label lblProxyPort;
		private System.Windows.Forms.NumericUpDown udProxyPort;
		private System.Windows.Forms.Label lblProxyUser;
		private System.Windows.Forms.TextBox txtProxyUser;
		private System.Windows.Forms.Label lblProxyPassword;
		private System.Windows.Forms.TextBox txtProxyPassword;
		private System.Windows.Forms.GroupBox grpHttpHeader;
		private System.Windows.Forms.Button btnHeaderRemove;
		private System.Windows.Forms.Button btnHeaderAdd;
		private System.Windows.Forms.ListView lstHttpHeaders;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private System.Windows.Forms.GroupBox grpFormParams2;
		private System.Windows.Forms.Label lblFile;
		private System.Windows.Forms.TextBox txtFile;
		private System.Windows.Forms.Button btnBrowse;
		private System.Windows.Forms.Label lblRemote;
		private System.Windows.Forms.TextBox txtRemote;
		private System.Windows.Forms.Label lblField;
		private System.Windows.Forms.TextBox txtField;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.Button btnUpload;
		private System.Windows.Forms.GroupBox grpStatus;
		private System.Windows.Forms.Label lblStatus;
		private System.Windows.Forms.CheckBox chkUseProxy;
		private System.Windows.Forms.OpenFileDialog openFileDlg;
		private System.Windows.Forms.NumericUpDown udPort;
		private System.Windows.Forms.ContextMenu mnuContext;
		/// <summary>
		/// Set only by the two radio handlers; DoUpload treats any value other than Service_FTP as
		/// HTTP.
		/// </summary>
		private NetLib.NXC_Services m_nType;
		private System.ComponentModel.Container components = null;

		public MainForm()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// Add the about menu item to system menu
			int hSysMenu = GetSystemMenu(Handle.ToInt32(), 0);  
			AppendMenu(hSysMenu, 0xA00, 0, null);
			// The command ID 666 must match the value WndProc tests for.
			AppendMenu(hSysMenu, 0x0, 666, "About...");
		}

		protected override void WndProc (ref Message m)
		{
			// The base call comes first so every standard system command, such as move or close,
			// still runs before the custom check.
			base.WndProc(ref m);

			if (0x0112 == m.Msg) // WM_SYSCOMMAND
			{
				if (666 == m.WParam.ToInt32()) // Test system menu
				{
					frmAbout dlg = new frmAbout();
					dlg.ShowDialog(this);
				}
			}
		}
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.grpServerInfo = new System.Windows.Forms.GroupBox();
			this.txtPassword = new System.Windows.Forms.TextBox();
			this.lblPassword = new System.Windows.Forms.Label();
			this.txtAccountName = new System.Windows.Forms.TextBox();
			this.lblAccountName = new System.Windows.Forms.Label();
			this.udPort = new System.Windows.Forms.NumericUpDown();
			this.lblPort = new System.Windows.Forms.Label();
			this.txtAddress = new System.Windows.Forms.TextBox();
			this.lblAddress = new System.Windows.Forms.Label();
			this.rdoHTTP = new System.Windows.Forms.RadioButton();
			this.chkPassiveMode = new System.Windows.Forms.CheckBox();
			this.rdoFTP = new System.Windows.Forms.RadioButton();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.btnRemove = new System.Windows.Forms.Button();
			this.btnAdd = new System.Windows.Forms.Button();
			this.lstForm = new System.Windows.Forms.ListView();
			this.clhField = new System.Windows.Forms.ColumnHeader();
			this.clhValue = new System.Windows.Forms.ColumnHeader();
			this.grpProxy = new System.Windows.Forms.GroupBox();
			this.txtProxyPassword = new System.Windows.Forms.TextBox();
			this.lblProxyPassword = new System.Windows.Forms.Label();
			this.txtProxyUser = new System.Windows.Forms.TextBox();
			this.lblProxyUser = new System.Windows.Forms.Label();
			this.udProxyPort = new System.Windows.Forms.NumericUpDown();
			this.lblProxyPort = new System.Windows.Forms.Label();
			this.txtProxyAddress = new System.Windows.Forms.TextBox();
			this.lblProxyAddress = new System.Windows.Forms.Label();
			this.chkUseDefProxySet = new System.Windows.Forms.CheckBox();
			this.chkUseProxy = new System.Windows.Forms.CheckBox();
			this.grpHttpHeader = new System.Windows.Forms.GroupBox();
			this.btnHeaderRemove = new System.Windows.Forms.Button();
			this.btnHeaderAdd = new System.Windows.Forms.Button();
			this.lstHttpHeaders = new System.Windows.Forms.ListView();
			this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.grpFormParams2 = new System.Windows.Forms.GroupBox();
			this.txtField = new System.Windows.Forms.TextBox();
			this.lblField = new System.Windows.Forms.Label();
			this.txtRemote = new System.Windows.Forms.TextBox();
			this.lblRemote = new System.Windows.Forms.Label();
			this.btnBrowse = new System.Windows.Forms.Button();
			this.txtFile = new System.Windows.Forms.TextBox();
			this.lblFile = new System.Windows.Forms.Label();
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnUpload = new System.Windows.Forms.Button();
			this.grpStatus = new System.Windows.Forms.GroupBox();
			this.lblStatus = new System.Windows.Forms.Label();
			this.openFileDlg = new System.Windows.Forms.OpenFileDialog();
			this.mnuContext = new System.Windows.Forms.ContextMenu();
			this.grpServerInfo.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.udPort)).BeginInit();
			this.groupBox1.SuspendLayout();
			this.grpProxy.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.udProxyPort)).BeginInit();
			this.grpHttpHeader.SuspendLayout();
			this.grpFormParams2.SuspendLayout();
			this.grpStatus.SuspendLayout();
			this.SuspendLayout();
			// 
			// grpServerInfo
			// 
			this.grpServerInfo.Controls.Add(this.txtPassword);
			this.grpServerInfo.Controls.Add(this.lblPassword);
			this.grpServerInfo.Controls.Add(this.txtAccountName);
			this.grpServerInfo.Controls.Add(this.lblAccountName);
			this.grpServerInfo.Controls.Add(this.udPort);
			this.grpServerInfo.Controls.Add(this.lblPort);
			this.grpServerInfo.Controls.Add(this.txtAddress);
			this.grpServerInfo.Controls.Add(this.lblAddress);
			this.grpServerInfo.Controls.Add(this.rdoHTTP);
			this.grpServerInfo.Controls.Add(this.chkPassiveMode);
			this.grpServerInfo.Controls.Add(this.rdoFTP);
			this.grpServerInfo.Location = new System.Drawing.Point(8, 8);
			this.grpServerInfo.Name = "grpServerInfo";
			this.grpServerInfo.Size = new System.Drawing.Size(296, 200);
			this.grpServerInfo.TabIndex = 0;
			this.grpServerInfo.TabStop = false;
			this.grpServerInfo.Text = "Server info";
			// 
			// txtPassword
			// 
			this.txtPassword.Location = new System.Drawing.Point(96, 168);
			this.txtPassword.Name = "txtPassword";
			this.txtPassword.Size = new System.Drawing.Size(184, 20);
			this.txtPassword.TabIndex = 6;
			// 
			// lblPassword
			// 
			this.lblPassword.Location = new System.Drawing.Point(8, 168);
			this.lblPassword.Name = "lblPassword";
			this.lblPassword.Size = new System.Drawing.Size(64, 16);
			this.lblPassword.TabIndex = 9;
			this.lblPassword.Text = "Password:";
			// 
			// txtAccountName
			// 
			this.txtAccountName.Location = new System.Drawing.Point(96, 144);
			this.txtAccountName.Name = "txtAccountName";
			this.txtAccountName.Size = new System.Drawing.Size(184, 20);
			this.txtAccountName.TabIndex = 5;
			// 
			// lblAccountName
			// 
			this.lblAccountName.Location = new System.Drawing.Point(8, 144);
			this.lblAccountName.Name = "lblAccountName";
			this.lblAccountName.Size = new System.Drawing.Size(80, 16);
			this.lblAccountName.TabIndex = 7;
			this.lblAccountName.Text = "Account name:";
			// 
			// udPort
			// 
			this.udPort.Location = new System.Drawing.Point(96, 120);
			this.udPort.Maximum = new System.Decimal(new int[] {
																												65535,
																												0,
																												0,
																												0});
			this.udPort.Name = "udPort";
			this.udPort.Size = new System.Drawing.Size(56, 20);
			this.udPort.TabIndex = 4;
			// 
			// lblPort
			// 
			this.lblPort.Location = new System.Drawing.Point(8, 120);
			this.lblPort.Name = "lblPort";
			this.lblPort.Size = new System.Drawing.Size(48, 16);
			this.lblPort.TabIndex = 5;
			this.lblPort.Text = "Port:";
			// 
			// txtAddress
			// 
			this.txtAddress.Location = new System.Drawing.Point(96, 96);
			this.txtAddress.Name = "txtAddress";
			this.txtAddress.Size = new System.Drawing.Size(184, 20);
			this.txtAddress.TabIndex = 3;
			// 
			// lblAddress
			// 
			this.lblAddress.Location = new System.Drawing.Point(8, 96);
			this.lblAddress.Name = "lblAddress";
			this.lblAddress.Size = new System.Drawing.Size(56, 16);
			this.lblAddress.TabIndex = 3;
			this.lblAddress.Text = "Address:";
			// 
			// rdoHTTP
			// 
			this.rdoHTTP.Location = new System.Drawing.Point(8, 72);
			this.rdoHTTP.Name = "rdoHTTP";
			this.rdoHTTP.Size = new System.Drawing.Size(104, 16);
			this.rdoHTTP.TabIndex = 2;
			this.rdoHTTP.Text = "HTTP/HTTPS";
			this.rdoHTTP.CheckedChanged += new System.EventHandler(this.rdoHTTP_CheckedChanged);
			// 
			// chkPassiveMode
			// 
			this.chkPassiveMode.Location = new System.Drawing.Point(24, 48);
			this.chkPassiveMode.Name = "chkPassiveMode";
			this.chkPassiveMode.Size = new System.Drawing.Size(104, 16);
			this.chkPassiveMode.TabIndex = 1;
			this.chkPassiveMode.Text = "Passive mode";
			// 
			// rdoFTP
			// 
			this.rdoFTP.Location = new System.Drawing.Point(8, 24);
			this.rdoFTP.Name = "rdoFTP";
			this.rdoFTP.Size = new System.Drawing.Size(48, 16);
			this.rdoFTP.TabIndex = 0;
			this.rdoFTP.Text = "FTP";
			this.rdoFTP.CheckedChanged += new System.EventHandler(this.rdoFTP_CheckedChanged);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.btnRemove);
			this.groupBox1.Controls.Add(this.btnAdd);
			this.groupBox1.Controls.Add(this.lstForm);
			this.groupBox1.Location = new System.Drawing.Point(8, 216);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(296, 256);
			this.groupBox1.TabIndex = 1;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "Form parameters (not used for FTP)";
			// 
			// btnRemove
			// 
			this.btnRemove.Location = new System.Drawing.Point(96, 216);
			this.btnRemove.Name = "btnRemove";
			this.btnRemove.Size = new System.Drawing.Size(75, 23);
			this.btnRemove.TabIndex = 14;
			this.btnRemove.Text = "Remove";
			this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
			// 
			// btnAdd
			// 
			this.btnAdd.Location = new System.Drawing.Point(8, 216);
			this.btnAdd.Name = "btnAdd";
			this.btnAdd.Size = new System.Drawing.Size(75, 23);
			this.btnAdd.TabIndex = 13;
			this.btnAdd.Text = "Add";
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			// 
			// lstForm
			// 
			this.lstForm.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																											 this.clhField,
																											 this.clhValue});
			this.lstForm.FullRowSelect = true;
			this.lstForm.GridLines = true;
			this.lstForm.Location = new System.Drawing.Point(8, 24);
			this.lstForm.Name = "lstForm";
			this.lstForm.Size = new System.Drawing.Size(280, 184);
			this.lstForm.TabIndex = 0;
			this.lstForm.TabStop = false;
			this.lstForm.UseCompatibleStateImageBehavior = false;
			this.lstForm.View = System.Windows.Forms.View.Details;
			// 
			// clhField
			// 
			this.clhField.Text = "Field";
			this.clhField.Width = 140;
			// 
			// clhValue
			// 
			this.clhValue.Text = "Value";
			this.clhValue.Width = 136;
			// 
			// grpProxy
			// 
			this.grpProxy.Controls.Add(this.txtProxyPassword);
			this.grpProxy.Controls.Add(this.lblProxyPassword);
			this.grpProxy.Controls.Add(this.txtProxyUser);
			this.grpProxy.Controls.Add(this.lblProxyUser);
			this.grpProxy.Controls.Add(this.udProxyPort);
			this.grpProxy.Controls.Add(this.lblProxyPort);
			this.grpProxy.Controls.Add(this.txtProxyAddress);
			this.grpProxy.Controls.Add(this.lblProxyAddress);
			this.grpProxy.Controls.Add(this.chkUseDefProxySet);
			this.grpProxy.Controls.Add(this.chkUseProxy);
			this.grpProxy.Location = new System.Drawing.Point(312, 8);
			this.grpProxy.Name = "grpProxy";
			this.grpProxy.Size = new System.Drawing.Size(296, 200);
			this.grpProxy.TabIndex = 2;
			this.grpProxy.TabStop = false;
			this.grpProxy.Text = "Proxy";
			// 
			// txtProxyPassword
			// 
			this.txtProxyPassword.Location = new System.Drawing.Point(80, 168);
			this.txtProxyPassword.Name = "txtProxyPassword";
			this.txtProxyPassword.Size = new System.Drawing.Size(200, 20);
			this.txtProxyPassword.TabIndex = 12;
			// 
			// lblProxyPassword
			// 
			this.lblProxyPassword.Location = new System.Drawing.Point(8, 168);
			this.lblProxyPassword.Name = "lblProxyPassword";
			this.lblProxyPassword.Size = new System.Drawing.Size(56, 16);
			this.lblProxyPassword.TabIndex = 8;
			this.lblProxyPassword.Text = "Password:";
			// 
			// txtProxyUser
			// 
			this.txtProxyUser.Location = new System.Drawing.Point(80, 144);
			this.txtProxyUser.Name = "txtProxyUser";
			this.txtProxyUser.Size = new System.Drawing.Size(200, 20);
			this.txtProxyUser.TabIndex = 11;
			// 
			// lblProxyUser
			// 
			this.lblProxyUser.Location = new System.Drawing.Point(8, 144);
			this.lblProxyUser.Name = "lblProxyUser";
			this.lblProxyUser.Size = new System.Drawing.Size(64, 16);
			this.lblProxyUser.TabIndex = 6;
			this.lblProxyUser.Text = "User name:";
			// 
			// udProxyPort
			// 
			this.udProxyPort.Location = new System.Drawing.Point(80, 120);
			this.udProxyPort.Maximum = new System.Decimal(new int[] {
																														 65535,
																														 0,
																														 0,
																														 0});
			this.udProxyPort.Minimum = new System.Decimal(new int[] {
																															1,
																															0,
																															0,
																															0});
			this.udProxyPort.Name = "udProxyPort";
			this.udProxyPort.Size = new System.Drawing.Size(56, 20);
			this.udProxyPort.TabIndex = 10;
			this.udProxyPort.Value = new System.Decimal(new int[] {
																															80,
																															0,
																															0,
																															0});
			// 
			// lblProxyPort
			// 
			this.lblProxyPort.Location = new System.Drawing.Point(8, 120);
			this.lblProxyPort.Name = "lblProxyPort";
			this.lblProxyPort.Size = new System.Drawing.Size(48, 16);
			this.lblProxyPort.TabIndex = 4;
			this.lblProxyPort.Text = "Port:";
			// 
			// txtProxyAddress
			// 
			this.txtProxyAddress.Location = new System.Drawing.Point(80, 96);
			this.txtProxyAddress.Name = "txtProxyAddress";
			this.txtProxyAddress.Size = new System.Drawing.Size(200, 20);
			this.txtProxyAddress.TabIndex = 9;
			// 
			// lblProxyAddress
			// 
			this.lblProxyAddress.Location = new System.Drawing.Point(8, 96);
			this.lblProxyAddress.Name = "lblProxyAddress";
			this.lblProxyAddress.Size = new System.Drawing.Size(56, 16);
			this.lblProxyAddress.TabIndex = 2;
			this.lblProxyAddress.Text = "Address:";
			// 
			// chkUseDefProxySet
			// 
			this.chkUseDefProxySet.Location = new System.Drawing.Point(8, 48);
			this.chkUseDefProxySet.Name = "chkUseDefProxySet";
			this.chkUseDefProxySet.Size = new System.Drawing.Size(200, 16);
			this.chkUseDefProxySet.TabIndex = 8;
			this.chkUseDefProxySet.Text = "Use default browser proxy settings";
			this.chkUseDefProxySet.CheckedChanged += new System.EventHandler(this.chkUseDefProxySet_CheckedChanged);
			// 
			// chkUseProxy
			// 
			this.chkUseProxy.Location = new System.Drawing.Point(8, 24);
			this.chkUseProxy.Name = "chkUseProxy";
			this.chkUseProxy.Size = new System.Drawing.Size(112, 16);
			this.chkUseProxy.TabIndex = 7;
			this.chkUseProxy.Text = "Use proxy server";
			this.chkUseProxy.CheckedChanged += new System.EventHandler(this.chkUseProxy_CheckedChanged);
			// 
			// grpHttpHeader
			// 
			this.grpHttpHeader.Controls.Add(this.btnHeaderRemove);
			this.grpHttpHeader.Controls.Add(this.btnHeaderAdd);
			this.grpHttpHeader.Controls.Add(this.lstHttpHeaders);
			this.grpHttpHeader.Location = new System.Drawing.Point(312, 216);
			this.grpHttpHeader.Name = "grpHttpHeader";
			this.grpHttpHeader.Size = new System.Drawing.Size(296, 256);
			this.grpHttpHeader.TabIndex = 3;
			this.grpHttpHeader.TabStop = false;
			this.grpHttpHeader.Text = "HTTP headers (not used for FTP)";
			// 
			// btnHeaderRemove
			// 
			this.btnHeaderRemove.Location = new System.Drawing.Point(96, 216);
			this.btnHeaderRemove.Name = "btnHeaderRemove";
			this.btnHeaderRemove.Size = new System.Drawing.Size(75, 23);
			this.btnHeaderRemove.TabIndex = 16;
			this.btnHeaderRemove.Text = "Remove";
			this.btnHeaderRemove.Click += new System.EventHandler(this.btnHeaderRemove_Click);
			// 
			// btnHeaderAdd
			// 
			this.btnHeaderAdd.Location = new System.Drawing.Point(8, 216);
			this.btnHeaderAdd.Name = "btnHeaderAdd";
			this.btnHeaderAdd.Size = new System.Drawing.Size(75, 23);
			this.btnHeaderAdd.TabIndex = 15;
			this.btnHeaderAdd.Text = "Add";
			this.btnHeaderAdd.Click += new System.EventHandler(this.btnHeaderAdd_Click);
			// 
			// lstHttpHeaders
			// 
			this.lstHttpHeaders.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																											this.columnHeader1,
																											this.columnHeader2});
			this.lstHttpHeaders.FullRowSelect = true;
			this.lstHttpHeaders.GridLines = true;
			this.lstHttpHeaders.Location = new System.Drawing.Point(8, 24);
			this.lstHttpHeaders.Name = "lstHttpHeaders";
			this.lstHttpHeaders.Size = new System.Drawing.Size(280, 184);
			this.lstHttpHeaders.TabIndex = 0;
			this.lstHttpHeaders.TabStop = false;
			this.lstHttpHeaders.UseCompatibleStateImageBehavior = false;
			this.lstHttpHeaders.View = System.Windows.Forms.View.Details;
			// 
			// columnHeader1
			// 
			this.columnHeader1.Text = "Header";
			this.columnHeader1.Width = 140;
			// 
			// columnHeader2
			// 
			this.columnHeader2.Text = "Value";
			this.columnHeader2.Width = 136;
			// 
			// grpFormParams2
			// 
			this.grpFormParams2.Controls.Add(this.txtField);
			this.grpFormParams2.Controls.Add(this.lblField);
			this.grpFormParams2.Controls.Add(this.txtRemote);
			this.grpFormParams2.Controls.Add(this.lblRemote);
			this.grpFormParams2.Controls.Add(this.btnBrowse);
			this.grpFormParams2.Controls.Add(this.txtFile);
			this.grpFormParams2.Controls.Add(this.lblFile);
			this.grpFormParams2.Location = new System.Drawing.Point(8, 480);
			this.grpFormParams2.Name = "grpFormParams2";
			this.grpFormParams2.Size = new System.Drawing.Size(600, 104);
			this.grpFormParams2.TabIndex = 4;
			this.grpFormParams2.TabStop = false;
			this.grpFormParams2.Text = "Form parameters (not used for FTP)";
			// 
			// txtField
			// 
			this.txtField.Location = new System.Drawing.Point(72, 72);
			this.txtField.Name = "txtField";
			this.txtField.Size = new System.Drawing.Size(432, 20);
			this.txtField.TabIndex = 20;
			// 
			// lblField
			// 
			this.lblField.Location = new System.Drawing.Point(8, 72);
			this.lblField.Name = "lblField";
			this.lblField.Size = new System.Drawing.Size(48, 16);
			this.lblField.TabIndex = 5;
			this.lblField.Text = "Field:";
			// 
			// txtRemote
			// 
			this.txtRemote.Location = new System.Drawing.Point(72, 48);
			this.txtRemote.Name = "txtRemote";
			this.txtRemote.Size = new System.Drawing.Size(432, 20);
			this.txtRemote.TabIndex = 19;
			// 
			// lblRemote
			// 
			this.lblRemote.Location = new System.Drawing.Point(8, 48);
			this.lblRemote.Name = "lblRemote";
			this.lblRemote.Size = new System.Drawing.Size(56, 16);
			this.lblRemote.TabIndex = 3;
			this.lblRemote.Text = "Remote:";
			// 
			// btnBrowse
			// 
			this.btnBrowse.Location = new System.Drawing.Point(512, 24);
			this.btnBrowse.Name = "btnBrowse";
			this.btnBrowse.Size = new System.Drawing.Size(75, 23);
			this.btnBrowse.TabIndex = 18;
			this.btnBrowse.Text = "Browse";
			this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
			// 
			// txtFile
			// 
			this.txtFile.Location = new System.Drawing.Point(72, 24);
			this.txtFile.Name = "txtFile";
			this.txtFile.Size = new System.Drawing.Size(432, 20);
			this.txtFile.TabIndex = 17;
			// 
			// lblFile
			// 
			this.lblFile.Location = new System.Drawing.Point(8, 24);
			this.lblFile.Name = "lblFile";
			this.lblFile.Size = new System.Drawing.Size(32, 16);
			this.lblFile.TabIndex = 0;
			this.lblFile.Text = "File:";
			// 
			// btnCancel
			// 
			this.btnCancel.Location = new System.Drawing.Point(96, 600);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(75, 23);
			this.btnCancel.TabIndex = 22;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// btnUpload
			// 
			this.btnUpload.Location = new System.Drawing.Point(8, 600);
			this.btnUpload.Name = "btnUpload";
			this.btnUpload.Size = new System.Drawing.Size(75, 23);
			this.btnUpload.TabIndex = 21;
			this.btnUpload.Text = "Upload";
			this.btnUpload.Click += new System.EventHandler(this.btnUpload_Click);
			// 
			// grpStatus
			// 
			this.grpStatus.Controls.Add(this.lblStatus);
			this.grpStatus.Location = new System.Drawing.Point(208, 592);
			this.grpStatus.Name = "grpStatus";
			this.grpStatus.Size = new System.Drawing.Size(400, 56);
			this.grpStatus.TabIndex = 7;
			this.grpStatus.TabStop = false;
			this.grpStatus.Text = "Status";
			// 
			// lblStatus
			// 
			this.lblStatus.Location = new System.Drawing.Point(8, 24);
			this.lblStatus.Name = "lblStatus";
			this.lblStatus.Size = new System.Drawing.Size(384, 16);
			this.lblStatus.TabIndex = 0;
			this.lblStatus.Text = "Ready...";
			// 
			// MainForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(618, 656);
			this.Controls.Add(this.grpStatus);
			this.Controls.Add(this.btnUpload);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.grpFormParams2);
			this.Controls.Add(this.grpHttpHeader);
			this.Controls.Add(this.grpProxy);
			this.Controls.Add(this.groupBox1);
			this.Controls.Add(this.grpServerInfo);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.Name = "MainForm";
			this.Text = "NetLib40 Sample - HTTP/FTP";
			this.Load += new System.EventHandler(this.MainForm_Load);
			this.grpServerInfo.ResumeLayout(false);
			this.grpServerInfo.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.udPort)).EndInit();
			this.groupBox1.ResumeLayout(false);
			this.grpProxy.ResumeLayout(false);
			this.grpProxy.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.udProxyPort)).EndInit();
			this.grpHttpHeader.ResumeLayout(false);
			this.grpFormParams2.ResumeLayout(false);
			this.grpFormParams2.PerformLayout();
			this.grpStatus.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new MainForm());
		}

		/// <summary>
		/// FTP mode enables passive mode and disables the field box and the whole proxy group. HTTP
		/// mode does the reverse and lets ShowProxyServer re-apply the proxy checkboxes.
		/// </summary>
		private void ShowFtp(bool bEnable)
		{
			chkPassiveMode.Enabled = bEnable;
			lblField.Enabled = !bEnable;
			txtField.Enabled = !bEnable;
			chkUseProxy.Enabled = !bEnable;
			ShowProxyServer(!bEnable);
		}

		private void ShowDefProxySettings(bool bEnable)
		{
			lblProxyAddress.Enabled = bEnable;
			txtProxyAddress.Enabled = bEnable;
			lblProxyPort.Enabled = bEnable;
			udProxyPort.Enabled = bEnable;
		}

		/// <summary>
		/// Each proxy control needs both bEnable and chkUseProxy checked. Address and port
		/// additionally need the default-settings box unchecked. Example: HTTP with both boxes
		/// checked enables user and password but disables address and port.
		/// </summary>
		private void ShowProxyServer(bool bEnable)
		{
			chkUseDefProxySet.Enabled = bEnable && chkUseProxy.Checked;
			lblProxyUser.Enabled = bEnable && chkUseProxy.Checked;
			txtProxyUser.Enabled = bEnable && chkUseProxy.Checked;
			lblProxyPassword.Enabled = bEnable && chkUseProxy.Checked;
			txtProxyPassword.Enabled = bEnable && chkUseProxy.Checked;
			ShowDefProxySettings(bEnable && !chkUseDefProxySet.Checked && chkUseProxy.Checked);
		}

		private void rdoFTP_CheckedChanged ( object sender, System.EventArgs e )
		{
			ShowFtp(true);
			m_nType = NetLib.NXC_Services.Service_FTP;
		}

		private void rdoHTTP_CheckedChanged ( object sender, System.EventArgs e )
		{
			ShowFtp(false);
			m_nType = NetLib.NXC_Services.Service_HTTP;
		}

		/// <summary>
		/// The name goes in column 0 and the value in SubItems[1], which is where DoUpload reads
		/// it. Cancelling the dialog adds nothing.
		/// </summary>
		private void btnAdd_Click ( object sender, System.EventArgs e )
		{
			AddItemDlg dlg = new AddItemDlg("Name", "Value");
			if (DialogResult.OK == dlg.ShowDialog(this))
			{
				ListViewItem item = lstForm.Items.Add(dlg.ItemName);
				item.SubItems.Add(dlg.ItemValue);
			}
		}

		/// <summary>
		/// Only the first selected row is removed, and nothing happens when no row is selected.
		/// </summary>
		private void btnRemove_Click ( object sender, System.EventArgs e )
		{
			if (lstForm.SelectedItems.Count > 0)
				lstForm.Items.RemoveAt(lstForm.SelectedItems[0].Index);
		}

		private void btnHeaderAdd_Click ( object sender, System.EventArgs e ) 
		{
			AddItemDlg dlg = new AddItemDlg("Header", "Value");
			if (DialogResult.OK == dlg.ShowDialog(this))
			{
				ListViewItem item = lstHttpHeaders.Items.Add(dlg.ItemName);
				item.SubItems.Add(dlg.ItemValue);
			}
		}

		private void btnHeaderRemove_Click ( object sender, System.EventArgs e )
		{
			if (lstHttpHeaders.SelectedItems.Count > 0)
				lstHttpHeaders.Items.RemoveAt(lstHttpHeaders.SelectedItems[0].Index);
		}

		private void btnBrowse_Click ( object sender, System.EventArgs e )
		{
			if (DialogResult.OK == openFileDlg.ShowDialog(this))
			{
				txtFile.Text = openFileDlg.FileName;
			}
		}

		/// <summary>
		/// Appends each byte as a char to the existing ret and stops at the first zero byte or the
		/// array end. Example: {79,75,0,88} appends "OK".
		/// </summary>
		public void Bytes2StringA(ref string ret, byte[] bytes)
		{
			for (int i = 0; i < bytes.Length; i++)
			{
				if (0 == bytes[i])
					return;

				ret += (char)bytes[i];
			}
		}

		/// <summary>
		/// Each char keeps only its low 8 bits. No terminator is written, so termination relies on
		/// arr being freshly zero-filled. Text longer than arr throws IndexOutOfRangeException.
		/// </summary>
		public void String2BytesA(byte[] arr, string text)
		{
			for (int i = 0; i < text.Length; i++)
			{
				arr[i] = (byte)text[i];
			}
		}

		/// <summary>
		/// Returns 0 on success, or the first nonzero NetLib code. If init fails it returns before
		/// any handle is freed; after a successful init, Free runs on every path.
		/// </summary>
		private int DoUpload()
		{
			int nHandle = 0;

			// fill in data structures
			NetLib.NXC_ServerInfoA si = new NetLib.NXC_ServerInfoA();
			NetLib.NXC_ProxyInfoA pi = new NetLib.NXC_ProxyInfoA();

			// Each struct's size field holds its marshaled size.
			si.dwSize		= Marshal.SizeOf(si);
			pi.dwSize		= Marshal.SizeOf(pi);
			NetLib.NXC_ProxyTypes nProxyType = NetLib.NXC_ProxyTypes.ProxyType_Direct;
			int dwFlags			= 0;

			// New arrays start zero-filled, so any text shorter than the buffer ends with a zero
			// byte.
			si.szServerAddress	= new byte[256];
			si.szUser			= new byte[128];
			si.szPassword		= new byte[128];

			pi.szServerAddress	= new byte[256];
			pi.szUser			= new byte[128];
			pi.szPassword		= new byte[128];

			String2BytesA(si.szServerAddress, txtAddress.Text);
			si.nPort			= (int)udPort.Value;
			String2BytesA(si.szUser, txtAccountName.Text);
			String2BytesA(si.szPassword, txtPassword.Text);
			// FTP is the default, and any other m_nType switches the service to HTTP.
			si.serviceType = NetLib.NXC_Services.Service_FTP;
			if (NetLib.NXC_Services.Service_FTP != m_nType)
			{
				si.serviceType = NetLib.NXC_Services.Service_HTTP;

				// When no proxy is chosen, nProxyType stays Direct and the proxy buffers stay all
				// zero.
				if (chkUseProxy.Checked)
				{
					if (chkUseDefProxySet.Checked)
						nProxyType = NetLib.NXC_ProxyTypes.ProxyType_PreConfig;
					else
						nProxyType = NetLib.NXC_ProxyTypes.ProxyType_Proxy;
					String2BytesA(pi.szServerAddress, txtProxyAddress.Text);
					pi.nPort					= (int)udProxyPort.Value;
					String2BytesA(pi.szUser, txtProxyUser.Text);
					String2BytesA(pi.szPassword, txtProxyPassword.Text);
				}
			}
			else if (chkPassiveMode.Checked)
				dwFlags |= (int)NetLib.NXC_xTPSendFlags.SFlag_FTP_PassiveMode;

			// An init failure returns immediately because there is no valid handle to free.
			int nErr = NetLib.NXC_xTP_Init(out nHandle, ref si, nProxyType, ref pi);
			if (0 != nErr)
				return nErr;

			if (NetLib.NXC_Services.Service_FTP != m_nType)
			{
				for (int i = 0; i < lstForm.Items.Count; ++i)
				{
					nErr = NetLib.NXC_xTP_SetFieldA(nHandle, lstForm.Items[i].Text, lstForm.Items[i].SubItems[1].Text);
					// The first failing field stops the loop. The header loop's 0 == nErr
					// condition then skips all headers.
					if (0 != nErr)
						break;
				}

				for (int i = 0; 0 == nErr && i < lstHttpHeaders.Items.Count; ++i)
				{
					nErr = NetLib.NXC_xTP_SetHeaderA(nHandle, lstHttpHeaders.Items[i].Text, lstHttpHeaders.Items[i].SubItems[1].Text);
					if (0 != nErr)
						break;
				}
			}

			// The file is added, and then sent, only while every earlier step has returned 0.
			if (0 == nErr)
				nErr = NetLib.NXC_xTP_AddFileA(nHandle, txtField.Text, txtFile.Text, txtRemote.Text);
			if (0 == nErr)
				nErr = NetLib.NXC_xTP_Send(nHandle, dwFlags);

			NetLib.NXC_xTP_Free(nHandle);
			return nErr;
		}

		private void btnUpload_Click ( object sender, System.EventArgs e )
		{
			int nErr = DoUpload();

			// format the result
			byte[] errDesc = null;
			// The first call passes a null buffer of length 0 to learn the required size. The
			// second call uses a buffer one byte larger whose last byte stays zero. Example: 20
			// required gives a 21-byte array.
			int nBytesRequired = NetLib.NXC_Err_FormatErrorCode(nErr, errDesc, 0);

			lblStatus.Text = "Result: ";

			if (nBytesRequired > 0)
			{
				errDesc = new byte[nBytesRequired + 1];
				NetLib.NXC_Err_FormatErrorCode(nErr, errDesc, nBytesRequired);

				string strErrMessage = "";
				// Bytes2StringA stops at that zero byte, so only the message text is appended.
				Bytes2StringA(ref strErrMessage, errDesc);
				lblStatus.Text += strErrMessage;
				errDesc = null;
			}
			else if (0 == nErr)
				lblStatus.Text += "OK";
			else
				lblStatus.Text = String.Format("Error 0x{0:X}", nErr);
		}

		private void btnCancel_Click ( object sender, System.EventArgs e )
		{
			this.Close();
		}

		private void chkUseProxy_CheckedChanged ( object sender, System.EventArgs e )
		{
			// ShowProxyServer checks chkUseProxy.Checked again itself, so unchecking the box
			// disables the whole proxy group.
			ShowProxyServer(chkUseProxy.Checked);
		}

		private void chkUseDefProxySet_CheckedChanged ( object sender, System.EventArgs e )
		{
			// The default browser settings replace the manual address and port, so those are
			// disabled while this box is checked.
			ShowDefProxySettings(!chkUseDefProxySet.Checked);
		}

		/// <summary>
		/// Setting Checked raises the change handlers, so the enable states are computed before the
		/// form first shows. The proxy box is set first, so the FTP pass already sees its value.
		/// </summary>
		private void MainForm_Load ( object sender, System.EventArgs e )
		{
			chkUseDefProxySet.Checked = true;
			rdoFTP.Checked = true;
		}
	}
}
