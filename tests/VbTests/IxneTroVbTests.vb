''' <summary>
''' Drives IxneTro.Form1 by control name to check file upload over FTP and HTTP against local test
''' servers. UploadForm shows the form and fills in the protocol, address, port, local file and
''' remote name. Each test then adds what its protocol needs, clicks btnUpload and reads lblStatus
''' through Status. The FTP tests check that the file lands in the server folder under the remote
''' name, or that a missing local file appears as the status text. The HTTP test checks the captured
''' request for the custom header, the form field and the file part.
''' </summary>
Public Class IxneTroVbTests

    Private Shared Function UploadForm(ByVal http As Boolean, ByVal address As String, ByVal port As Integer, ByVal file As String, ByVal remote As String) As IxneTro.Form1
        Dim form As New IxneTro.Form1()
        form.Show()
        Ui.Get(Of RadioButton)(form, If(http, "rdoHTTP", "rdoFTP")).Checked = True
        Ui.Get(Of TextBox)(form, "txtAddress").Text = address
        ' NumericUpDown.Value throws outside Minimum..Maximum, so the port passed in must fit the
        ' form's range.
        Ui.Get(Of NumericUpDown)(form, "udPort").Value = port
        Ui.Get(Of TextBox)(form, "txtFile").Text = file
        Ui.Get(Of TextBox)(form, "txtRemote").Text = remote
        Return form
    End Function

    Private Shared Function Status(ByVal form As Form) As String
        Return Ui.Get(Of Label)(form, "lblStatus").Text
    End Function

    <Fact>
    Public Sub FtpUploadLandsTheFile()
        Dim file As String = Path.Combine(Server.TempFolder(), "local.txt")
        System.IO.File.WriteAllText(file, "vb ftp payload")
        ' The Using disposes the form and the server when the test ends, even when an assertion
        ' fails.
        Using ftp As New Server("ftp"), form As IxneTro.Form1 = UploadForm(False, "127.0.0.1", ftp.Port, file, "remote.txt")
            Ui.Get(Of TextBox)(form, "txtAccountName").Text = "user"
            Ui.Get(Of TextBox)(form, "txtPassword").Text = "pass"
            Ui.Get(Of CheckBox)(form, "chkPassiveMode").Checked = True
            Ui.Click(form, "btnUpload")
            Assert.Equal("Result: OK", Status(form))
            Assert.Equal("vb ftp payload", System.IO.File.ReadAllText(Path.Combine(ftp.Folder, "remote.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub HttpUploadPostsFieldHeaderAndFile()
        Dim file As String = Path.Combine(Server.TempFolder(), "report.txt")
        System.IO.File.WriteAllText(file, "vb http payload")
        Dim port As Integer = Server.FreePort()
        ' Starts listening before the form uploads. The returned task completes with the headers
        ' and body of the single request it captures.
        Dim request = Server.HttpOnce(port)
        ' The server's port travels inside the address URL, and the port argument is 0.
        Using form As IxneTro.Form1 = UploadForm(True, "http://127.0.0.1:" & port & "/", 0, file, "sent.txt")
            Ui.Get(Of TextBox)(form, "txtField").Text = "document"
            Ui.Get(Of ListView)(form, "lstForm").Items.Add("name").SubItems.Add("Bob")
            Ui.Get(Of ListView)(form, "lstHttpHeaders").Items.Add("X-Token").SubItems.Add("7")
            Ui.Click(form, "btnUpload")
            Assert.Equal("Result: OK", Status(form))
        End Using
        ' Waits up to ten seconds for the request to be captured before its headers and body are
        ' read.
        Assert.True(request.Wait(10000))
        Assert.Equal("7", request.Result.Item1("X-Token"))
        ' In a multipart body, a field's name header is followed by a blank line and then its
        ' value.
        Assert.Contains("name=""name""" & vbCrLf & vbCrLf & "Bob", request.Result.Item2)
        Assert.Contains("name=""document""; filename=""sent.txt""", request.Result.Item2)
        Assert.Contains("vb http payload", request.Result.Item2)
    End Sub

    <Fact>
    Public Sub MissingLocalFileShowsTheLibraryError()
        Using ftp As New Server("ftp"), form As IxneTro.Form1 = UploadForm(False, "127.0.0.1", ftp.Port, "/nonexistent/file.txt", "r.txt")
            Ui.Click(form, "btnUpload")
            Assert.Equal("Result: File not found: /nonexistent/file.txt", Status(form))
        End Using
    End Sub

End Class
