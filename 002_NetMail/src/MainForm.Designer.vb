Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents grpMailInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btnBowse As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents txtContent As System.Windows.Forms.TextBox
    Friend WithEvents lblContent As System.Windows.Forms.Label
    Friend WithEvents txtSubj As System.Windows.Forms.TextBox
    Friend WithEvents lblSubj As System.Windows.Forms.Label
    Friend WithEvents txtBCC As System.Windows.Forms.TextBox
    Friend WithEvents lblBCC As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents grpSendType As System.Windows.Forms.GroupBox
    Friend WithEvents chkLogonSecure As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtAccountName As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountName As System.Windows.Forms.Label
    Friend WithEvents chkReqAuth As System.Windows.Forms.CheckBox
    Friend WithEvents udPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents rdoSmtp As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowClientDlg As System.Windows.Forms.CheckBox
    Friend WithEvents rdoDefClient As System.Windows.Forms.RadioButton
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSend = New System.Windows.Forms.Button
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.grpMailInfo = New System.Windows.Forms.GroupBox
        Me.btnBowse = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.lblFile = New System.Windows.Forms.Label
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.lblContent = New System.Windows.Forms.Label
        Me.txtSubj = New System.Windows.Forms.TextBox
        Me.lblSubj = New System.Windows.Forms.Label
        Me.txtBCC = New System.Windows.Forms.TextBox
        Me.lblBCC = New System.Windows.Forms.Label
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.lblCC = New System.Windows.Forms.Label
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.lblTo = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.lblFrom = New System.Windows.Forms.Label
        Me.grpSendType = New System.Windows.Forms.GroupBox
        Me.chkLogonSecure = New System.Windows.Forms.CheckBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtAccountName = New System.Windows.Forms.TextBox
        Me.lblAccountName = New System.Windows.Forms.Label
        Me.chkReqAuth = New System.Windows.Forms.CheckBox
        Me.udPort = New System.Windows.Forms.NumericUpDown
        Me.lblPort = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.rdoSmtp = New System.Windows.Forms.RadioButton
        Me.chkShowClientDlg = New System.Windows.Forms.CheckBox
        Me.rdoDefClient = New System.Windows.Forms.RadioButton
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.grpStatus.SuspendLayout()
        Me.grpMailInfo.SuspendLayout()
        Me.grpSendType.SuspendLayout()
        CType(Me.udPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(8, 288)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(75, 23)
        Me.btnAbout.TabIndex = 23
        Me.btnAbout.Text = "About..."
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(240, 288)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "Close"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(152, 288)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 24
        Me.btnSend.Text = "Send"
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.lblStatus)
        Me.grpStatus.Location = New System.Drawing.Point(320, 264)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(368, 64)
        Me.grpStatus.TabIndex = 22
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 24)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(352, 32)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Ready..."
        '
        'grpMailInfo
        '
        Me.grpMailInfo.Controls.Add(Me.btnBowse)
        Me.grpMailInfo.Controls.Add(Me.txtFile)
        Me.grpMailInfo.Controls.Add(Me.lblFile)
        Me.grpMailInfo.Controls.Add(Me.txtContent)
        Me.grpMailInfo.Controls.Add(Me.lblContent)
        Me.grpMailInfo.Controls.Add(Me.txtSubj)
        Me.grpMailInfo.Controls.Add(Me.lblSubj)
        Me.grpMailInfo.Controls.Add(Me.txtBCC)
        Me.grpMailInfo.Controls.Add(Me.lblBCC)
        Me.grpMailInfo.Controls.Add(Me.txtCC)
        Me.grpMailInfo.Controls.Add(Me.lblCC)
        Me.grpMailInfo.Controls.Add(Me.txtTo)
        Me.grpMailInfo.Controls.Add(Me.lblTo)
        Me.grpMailInfo.Controls.Add(Me.txtFrom)
        Me.grpMailInfo.Controls.Add(Me.lblFrom)
        Me.grpMailInfo.Location = New System.Drawing.Point(320, 8)
        Me.grpMailInfo.Name = "grpMailInfo"
        Me.grpMailInfo.Size = New System.Drawing.Size(368, 248)
        Me.grpMailInfo.TabIndex = 21
        Me.grpMailInfo.TabStop = False
        Me.grpMailInfo.Text = "E-mail information"
        '
        'btnBowse
        '
        Me.btnBowse.Location = New System.Drawing.Point(280, 208)
        Me.btnBowse.Name = "btnBowse"
        Me.btnBowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBowse.TabIndex = 16
        Me.btnBowse.Text = "Browse..."
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(56, 208)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(216, 20)
        Me.txtFile.TabIndex = 15
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(8, 208)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(48, 16)
        Me.lblFile.TabIndex = 12
        Me.lblFile.Text = "File:"
        '
        'txtContent
        '
        Me.txtContent.Location = New System.Drawing.Point(56, 144)
        Me.txtContent.Multiline = True
        Me.txtContent.Name = "txtContent"
        Me.txtContent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtContent.Size = New System.Drawing.Size(296, 56)
        Me.txtContent.TabIndex = 14
        '
        'lblContent
        '
        Me.lblContent.Location = New System.Drawing.Point(8, 144)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Size = New System.Drawing.Size(48, 16)
        Me.lblContent.TabIndex = 10
        Me.lblContent.Text = "Content:"
        '
        'txtSubj
        '
        Me.txtSubj.Location = New System.Drawing.Point(56, 120)
        Me.txtSubj.Name = "txtSubj"
        Me.txtSubj.Size = New System.Drawing.Size(296, 20)
        Me.txtSubj.TabIndex = 13
        '
        'lblSubj
        '
        Me.lblSubj.Location = New System.Drawing.Point(8, 120)
        Me.lblSubj.Name = "lblSubj"
        Me.lblSubj.Size = New System.Drawing.Size(48, 16)
        Me.lblSubj.TabIndex = 8
        Me.lblSubj.Text = "Subject:"
        '
        'txtBCC
        '
        Me.txtBCC.Location = New System.Drawing.Point(56, 96)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(296, 20)
        Me.txtBCC.TabIndex = 12
        '
        'lblBCC
        '
        Me.lblBCC.Location = New System.Drawing.Point(8, 96)
        Me.lblBCC.Name = "lblBCC"
        Me.lblBCC.Size = New System.Drawing.Size(48, 16)
        Me.lblBCC.TabIndex = 6
        Me.lblBCC.Text = "BCc:"
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(56, 72)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(296, 20)
        Me.txtCC.TabIndex = 11
        '
        'lblCC
        '
        Me.lblCC.Location = New System.Drawing.Point(8, 72)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(48, 16)
        Me.lblCC.TabIndex = 4
        Me.lblCC.Text = "CC:"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(56, 48)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(296, 20)
        Me.txtTo.TabIndex = 10
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(8, 48)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(48, 16)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "To:"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(56, 24)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(296, 20)
        Me.txtFrom.TabIndex = 9
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(8, 24)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(48, 16)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "From:"
        '
        'grpSendType
        '
        Me.grpSendType.Controls.Add(Me.chkLogonSecure)
        Me.grpSendType.Controls.Add(Me.txtPassword)
        Me.grpSendType.Controls.Add(Me.lblPassword)
        Me.grpSendType.Controls.Add(Me.txtAccountName)
        Me.grpSendType.Controls.Add(Me.lblAccountName)
        Me.grpSendType.Controls.Add(Me.chkReqAuth)
        Me.grpSendType.Controls.Add(Me.udPort)
        Me.grpSendType.Controls.Add(Me.lblPort)
        Me.grpSendType.Controls.Add(Me.txtName)
        Me.grpSendType.Controls.Add(Me.lblName)
        Me.grpSendType.Controls.Add(Me.rdoSmtp)
        Me.grpSendType.Controls.Add(Me.chkShowClientDlg)
        Me.grpSendType.Controls.Add(Me.rdoDefClient)
        Me.grpSendType.Location = New System.Drawing.Point(8, 8)
        Me.grpSendType.Name = "grpSendType"
        Me.grpSendType.Size = New System.Drawing.Size(304, 248)
        Me.grpSendType.TabIndex = 20
        Me.grpSendType.TabStop = False
        Me.grpSendType.Text = "Send Type:"
        '
        'chkLogonSecure
        '
        Me.chkLogonSecure.Location = New System.Drawing.Point(40, 216)
        Me.chkLogonSecure.Name = "chkLogonSecure"
        Me.chkLogonSecure.Size = New System.Drawing.Size(256, 16)
        Me.chkLogonSecure.TabIndex = 8
        Me.chkLogonSecure.Text = "Logon using Secure Password Authentication"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(128, 192)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword.TabIndex = 7
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(40, 192)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 16)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "Password:"
        '
        'txtAccountName
        '
        Me.txtAccountName.Location = New System.Drawing.Point(128, 168)
        Me.txtAccountName.Name = "txtAccountName"
        Me.txtAccountName.Size = New System.Drawing.Size(160, 20)
        Me.txtAccountName.TabIndex = 6
        '
        'lblAccountName
        '
        Me.lblAccountName.Location = New System.Drawing.Point(40, 168)
        Me.lblAccountName.Name = "lblAccountName"
        Me.lblAccountName.Size = New System.Drawing.Size(80, 16)
        Me.lblAccountName.TabIndex = 8
        Me.lblAccountName.Text = "Account name:"
        '
        'chkReqAuth
        '
        Me.chkReqAuth.Location = New System.Drawing.Point(24, 144)
        Me.chkReqAuth.Name = "chkReqAuth"
        Me.chkReqAuth.Size = New System.Drawing.Size(176, 16)
        Me.chkReqAuth.TabIndex = 5
        Me.chkReqAuth.Text = "Server requires authentication"
        '
        'udPort
        '
        Me.udPort.Location = New System.Drawing.Point(72, 120)
        Me.udPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.udPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPort.Name = "udPort"
        Me.udPort.Size = New System.Drawing.Size(56, 20)
        Me.udPort.TabIndex = 4
        Me.udPort.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(24, 120)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(32, 16)
        Me.lblPort.TabIndex = 5
        Me.lblPort.Text = "Port:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(72, 96)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(216, 20)
        Me.txtName.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(24, 96)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(56, 16)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Name:"
        '
        'rdoSmtp
        '
        Me.rdoSmtp.Location = New System.Drawing.Point(8, 72)
        Me.rdoSmtp.Name = "rdoSmtp"
        Me.rdoSmtp.Size = New System.Drawing.Size(104, 16)
        Me.rdoSmtp.TabIndex = 2
        Me.rdoSmtp.Text = "SMTP server"
        '
        'chkShowClientDlg
        '
        Me.chkShowClientDlg.Location = New System.Drawing.Point(24, 48)
        Me.chkShowClientDlg.Name = "chkShowClientDlg"
        Me.chkShowClientDlg.Size = New System.Drawing.Size(200, 16)
        Me.chkShowClientDlg.TabIndex = 1
        Me.chkShowClientDlg.Text = "Show mail client dialog on sending"
        '
        'rdoDefClient
        '
        Me.rdoDefClient.Location = New System.Drawing.Point(8, 24)
        Me.rdoDefClient.Name = "rdoDefClient"
        Me.rdoDefClient.Size = New System.Drawing.Size(120, 16)
        Me.rdoDefClient.TabIndex = 0
        Me.rdoDefClient.Text = "Default mail client"
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 334)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.grpMailInfo)
        Me.Controls.Add(Me.grpSendType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.Text = "NetLib40 Sample - Email"
        Me.grpStatus.ResumeLayout(False)
        Me.grpMailInfo.ResumeLayout(False)
        Me.grpMailInfo.PerformLayout()
        Me.grpSendType.ResumeLayout(False)
        Me.grpSendType.PerformLayout()
        CType(Me.udPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
