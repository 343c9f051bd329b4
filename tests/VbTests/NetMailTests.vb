''' <summary>
''' Fills NetMail.MainForm with one fixed message and a CSV attachment, sends it in two ways and
''' checks what arrives. MailForm sets the sender, To, CC, BCC, subject, body and attachment path,
''' and Attachment writes the CSV into a temp folder. AssertWholeMessage checks any saved message
''' for the headers, the attachment name and the Base64 of the CSV bytes. It also checks that the
''' LF-separated body arrives with CRLF line ends and that the semicolon-separated To list comes out
''' comma-separated. The SMTP test points the form at a local test server and reads mail1.txt, whose
''' opening lines list the envelope sender and all four recipients, BCC included, while no Bcc
''' header appears. The client-mode test redirects output with NETLIB_MAIL_DIR and expects exactly
''' one .eml file that keeps the Bcc header. A third test sends to a free port that nothing listens
''' on, with no attachment, and expects the connection error in the status label.
''' </summary>
Public Class NetMailTests

    Private Shared Function MailForm(ByVal attachment As String) As NetMail.MainForm
        Dim form As New NetMail.MainForm()
        form.Show()
        Ui.Get(Of TextBox)(form, "txtFrom").Text = "Alice <alice@example.org>"
        Ui.Get(Of TextBox)(form, "txtTo").Text = "Bob <bob@example.org>; carol@example.org"
        Ui.Get(Of TextBox)(form, "txtCC").Text = "dave@example.org"
        Ui.Get(Of TextBox)(form, "txtBCC").Text = "eve@example.org"
        Ui.Get(Of TextBox)(form, "txtSubj").Text = "Quarterly report"
        Ui.Get(Of TextBox)(form, "txtContent").Text = "Please find the report attached." & vbLf & "Regards"
        Ui.Get(Of TextBox)(form, "txtFile").Text = attachment
        Return form
    End Function

    Private Shared Function Attachment() As String
        Dim file As String = Path.Combine(Server.TempFolder(), "report.csv")
        System.IO.File.WriteAllText(file, "quarter,total" & vbLf & "Q1,42" & vbLf)
        Return file
    End Function

    Private Shared Sub AssertWholeMessage(ByVal message As String)
        Assert.Contains("From: Alice <alice@example.org>", message)
        Assert.Contains("To: Bob <bob@example.org>, carol@example.org", message)
        Assert.Contains("Cc: dave@example.org", message)
        Assert.Contains("Subject: Quarterly report", message)
        Assert.Contains("Please find the report attached." & vbCrLf & "Regards" & vbCrLf, message)
        Assert.Contains("filename=""report.csv""", message)
        Assert.Contains(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes("quarter,total" & vbLf & "Q1,42" & vbLf)), message)
    End Sub

    <Fact>
    Public Sub SmtpMailReachesEveryRecipientWhole()
        Using smtp As New Server("smtp"), form As NetMail.MainForm = MailForm(Attachment())
            Ui.Get(Of RadioButton)(form, "rdoSmtp").Checked = True
            Ui.Get(Of TextBox)(form, "txtName").Text = "127.0.0.1"
            Ui.Get(Of NumericUpDown)(form, "udPort").Value = smtp.Port
            Ui.Click(form, "btnSend")
            Assert.Equal("Result: OK", Ui.Get(Of Label)(form, "lblStatus").Text)
            Dim mail As String = System.IO.File.ReadAllText(Path.Combine(smtp.Folder, "mail1.txt"))
            Assert.StartsWith("FROM alice@example.org" & vbLf & "RCPT bob@example.org carol@example.org dave@example.org eve@example.org", mail)
            AssertWholeMessage(mail)
            Assert.DoesNotContain("Bcc:", mail)
        End Using
    End Sub

    <Fact>
    Public Sub ClientModeLeavesTheMessageForTheMailClient()
        Dim folder As String = Server.TempFolder()
        Environment.SetEnvironmentVariable("NETLIB_MAIL_DIR", folder)
        Using form As NetMail.MainForm = MailForm(Attachment())
            Ui.Get(Of CheckBox)(form, "chkShowClientDlg").Checked = True
            Ui.Click(form, "btnSend")
            Assert.Equal("Result: OK", Ui.Get(Of Label)(form, "lblStatus").Text)
        End Using
        Dim mail As String = System.IO.File.ReadAllText(Directory.GetFiles(folder, "*.eml").Single())
        AssertWholeMessage(mail)
        Assert.Contains("Bcc: eve@example.org", mail)
    End Sub

    <Fact>
    Public Sub SmtpToAClosedPortShowsTheError()
        Using form As NetMail.MainForm = MailForm("")
            Ui.Get(Of RadioButton)(form, "rdoSmtp").Checked = True
            Ui.Get(Of TextBox)(form, "txtName").Text = "127.0.0.1"
            Ui.Get(Of NumericUpDown)(form, "udPort").Value = Server.FreePort()
            Ui.Click(form, "btnSend")
            Assert.StartsWith("Result: Couldn't connect to server", Ui.Get(Of Label)(form, "lblStatus").Text)
        End Using
    End Sub

End Class
