' A Windows Forms dialog that composes one e-mail and sends it through NetLib, either through the
' default mail client or through an SMTP server the user configures. The radio button handlers
' switch which controls are enabled and record the chosen mode in m_nTypeEmail, which DoSendEmail
' reads later. DoSendEmail fills an SMTP settings structure, creates a mail context, sets
' recipients, subject, body and attachment, sends, frees the context and returns a NetLib status
' code. The send handler turns that code into status text by asking for the message length first
' and then filling a byte buffer.
Option Strict On
Option Explicit On 

Imports System
Imports System.Runtime.InteropServices
Public Class MainForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


#Region "Mail sending properties"
    ''' <summary>
    ''' Set by the radio handlers; MainForm_Load checks rdoDefClient, so a mode is set before the
    ''' first send.
    ''' </summary>
    Private m_nTypeEmail As NetLib.NXC_MailType


    Private Sub EnableDefMailClient(ByVal bEnable As Boolean)
        chkShowClientDlg.Enabled = bEnable
    End Sub
    'EnableDefMailClient
    Private Sub EnableServerReqAuth(ByVal bEnable As Boolean)
        ' Each auth control is enabled only when the SMTP group is enabled and chkReqAuth is
        ' checked, so choosing the default client greys these out even if chkReqAuth stays
        ' checked.
        lblAccountName.Enabled = (bEnable And chkReqAuth.Checked)
        lblPassword.Enabled = (bEnable And chkReqAuth.Checked)
        txtAccountName.Enabled = (bEnable And chkReqAuth.Checked)
        txtPassword.Enabled = (bEnable And chkReqAuth.Checked)
        chkLogonSecure.Enabled = (bEnable And chkReqAuth.Checked)
    End Sub
    'EnableServerReqAuth

    Private Sub EnableSmtpServer(ByVal bEnable As Boolean)
        lblName.Enabled = bEnable
        lblPort.Enabled = bEnable
        txtName.Enabled = bEnable
        udPort.Enabled = bEnable
        chkReqAuth.Enabled = bEnable
        ' Cascades the SMTP group state so the auth controls follow it.
        EnableServerReqAuth(bEnable)
    End Sub
    'EnableSmtpServer

    Private Sub rdoDefClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDefClient.CheckedChanged
        EnableSmtpServer(False)
        EnableDefMailClient(True)
        m_nTypeEmail = NetLib.NXC_MailType.MailType_Client
    End Sub
    'rdoDefClient_CheckedChanged

    Private Sub rdoSmtp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSmtp.CheckedChanged
        EnableDefMailClient(False)
        EnableSmtpServer(True)
        m_nTypeEmail = NetLib.NXC_MailType.MailType_SMTP
    End Sub
    'rdoSmtp_CheckedChanged

    Private Sub chkReqAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReqAuth.CheckedChanged
        ' Passes the checkbox state as bEnable, so the And in EnableServerReqAuth comes down to
        ' chkReqAuth.Checked alone.
        EnableServerReqAuth(chkReqAuth.Checked)
    End Sub
    'chkReqAuth_CheckedChanged

#End Region

    ''' <summary>
    ''' Appends each byte as the character with the same code (0 to 255) until the first zero byte
    ''' or the end of the array. ret is ByRef and appended to, so the caller passes a started
    ''' string, as btnSend_Click does with "".
    ''' </summary>
    Public Sub Bytes2StringA(ByRef ret As String, ByVal bytes() As Byte)
        ' returns strings converted from character arrays
        Dim i As Integer
        For i = 0 To bytes.Length - 1
            If bytes(i) = 0 Then
                Exit For
            Else
                ret = ret & ChrW(bytes(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one byte per character, starting at index 0, into the caller's array. A character
    ''' above 255 makes CByte throw, and text longer than the array goes past its bounds. No
    ''' terminator is written, so the text relies on the array's remaining zero bytes.
    ''' </summary>
    Public Sub String2BytesA(ByVal arr() As Byte, ByVal text As String)
        Dim i As Integer
        For i = 0 To text.Length - 1
            arr(i) = CByte(AscW(text.Chars(i)))
        Next
    End Sub
    'String2BytesA


    Private Function DoSendEmail() As Int32
        'result value
        Dim iRet As Int32
        Dim ctxMail As Int32
        Dim nMailCaps As Int32

        Dim ctxSMTPVar As NetLib.NXC_SMTPInfoA
        ' - special server configuration variables
        ctxSMTPVar = New NetLib.NXC_SMTPInfoA

        ' 1. Create mail context
        ctxMail = 0 ' initializing pointer
        ' The size is taken from the marshalled layout of the structure.
        ctxSMTPVar.dwSize = Marshal.SizeOf(ctxSMTPVar) ' init structure size
        ' VB array bounds are upper indexes, so this allocates 257 zero bytes. The tail left after
        ' String2BytesA acts as the terminator.
        ctxSMTPVar.szServerAddress = New Byte(256) {} ' clean SMTP server address
        ctxSMTPVar.szUser = New Byte(128) {} ' clean SMTP account name
        ctxSMTPVar.szPassword = New Byte(128) {} ' clean SMTP password

        ' fill parameters for SMTP client
        If m_nTypeEmail = NetLib.NXC_MailType.MailType_SMTP Then
            ' server address and port
            String2BytesA(ctxSMTPVar.szServerAddress, txtName.Text)
            ' udPort.Value is a Decimal; Convert.ToInt32 rounds it to a whole port number.
            ctxSMTPVar.nPort = Convert.ToInt32(udPort.Value)
            If chkReqAuth.Checked Then
                ctxSMTPVar.nFlags = ctxSMTPVar.nFlags Or NetLib.NXC_MailFlags.Flags_NeedAuth
                ' copy account and password
                String2BytesA(ctxSMTPVar.szUser, txtAccountName.Text)
                String2BytesA(ctxSMTPVar.szPassword, txtPassword.Text)
            End If
            ' Read even when chkReqAuth is unchecked, because a disabled checkbox keeps its
            ' Checked value.
            If chkLogonSecure.Checked Then ctxSMTPVar.nFlags = ctxSMTPVar.nFlags Or NetLib.NXC_MailFlags.Flags_NeedTLS
        End If

        ' - create mail context with assigned type
        iRet = NetLib.NXC_Mail_Init(ctxMail, m_nTypeEmail, ctxSMTPVar)
        ' Returns before any call to NXC_Mail_Free.
        If iRet <> 0 Then
            Return iRet
        End If

        ' 2. Assign context parameters from UI

        ' set recipients
        If txtFrom.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetRecipientsA(ctxMail, NetLib.NXC_MailRecipient.Recipient_Author, txtFrom.Text)
        ' Each later step runs only while iRet is still 0, so the first failure skips the rest. An
        ' empty From field leaves iRet at the 0 returned by NXC_Mail_Init.
        If iRet = 0 And txtTo.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetRecipientsA(ctxMail, NetLib.NXC_MailRecipient.Recipient_To, txtTo.Text)
        If iRet = 0 And txtCC.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetRecipientsA(ctxMail, NetLib.NXC_MailRecipient.Recipient_Cc, txtCC.Text)
        If iRet = 0 And txtBCC.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetRecipientsA(ctxMail, NetLib.NXC_MailRecipient.Recipient_BCc, txtBCC.Text)

        ' set subject
        If iRet = 0 And txtSubj.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetSubjectA(ctxMail, txtSubj.Text)

        ' set mail contents
        If iRet = 0 And txtContent.Text.Length > 0 Then iRet = NetLib.NXC_Mail_SetContentA(ctxMail, txtContent.Text)

        ' add attachment
        If iRet = 0 And txtFile.Text.Length > 0 Then iRet = NetLib.NXC_Mail_AddAttachmentA(ctxMail, txtFile.Text, "", "")

        ' exit on error
        If iRet <> 0 Then
            ' Frees the context on the error path. The send path frees it as well, so every exit
            ' after a successful init frees it once.
            NetLib.NXC_Mail_Free(ctxMail)
            Return iRet
        End If

        ' 3. Point out additional parameters
        nMailCaps = 0
        ' required to display dialog
        If m_nTypeEmail = NetLib.NXC_MailType.MailType_Client Then
            If chkShowClientDlg.Checked Then
                ' Adds the send-dialog flag only in client mode.
                nMailCaps = nMailCaps Or NetLib.NXC_MailSendFlags.SFlag_MAPI_SendDialog
            End If
        End If

        ' 4. Send e-mail
        iRet = NetLib.NXC_Mail_Send(ctxMail, nMailCaps)
        NetLib.NXC_Mail_Free(ctxMail)
        Return iRet
    End Function
    'DoSendEmail

#Region "Button handlers"
#Region "Send button"
    'Send button
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim sResult As String
        Dim nErrMsgLen As Int32
        Dim arrErrMsg() As Byte
        Dim ret As Int32
        ret = DoSendEmail()

        ' Passing Nothing and 0 asks only for the message length. A length above 0 means there is
        ' text to fetch, and 0 is shown as OK.
        nErrMsgLen = NetLib.NXC_Err_FormatErrorCode(ret, Nothing, 0)

        sResult = "Result: "
        If nErrMsgLen > 0 Then
            ' ReDim takes an upper bound, so the buffer holds nErrMsgLen + 1 bytes.
            ReDim arrErrMsg(nErrMsgLen)
            NetLib.NXC_Err_FormatErrorCode(ret, arrErrMsg, nErrMsgLen)
            Dim sErrMsg As String = ""
            Bytes2StringA(sErrMsg, arrErrMsg)
            sResult = sResult & sErrMsg
            arrErrMsg = Nothing
        Else
            sResult = sResult & "OK"
        End If
        lblStatus.Text = sResult
    End Sub
    'btnSend_Click
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    'btnClose_Click

    Private Sub btnBowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBowse.Click
        ' Replaces the path only when the user confirms the dialog.
        If DialogResult.OK = openFileDlg.ShowDialog(Me) Then txtFile.Text = openFileDlg.FileName
    End Sub
    'btnBowse_Click
#End Region


    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checking the radio button raises its CheckedChanged handler, so the controls and
        ' m_nTypeEmail start consistent.
        rdoDefClient.Checked = True
    End Sub
    'MainForm_Load

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ' Shown modally and owned by this form.
        Dim frm As New frmAbout()
        frm.ShowDialog(Me)
    End Sub
    'btnAbout_Click

End Class
