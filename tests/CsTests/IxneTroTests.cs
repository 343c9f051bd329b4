/*
 * xUnit tests that open IxneTro's MainForm and drive its controls by name. Two tests check the
 * form itself: that choosing HTTP or FTP switches which controls are enabled, and that the header
 * list adds a pair through a name and value dialog and drops it again. The upload tests use local
 * servers from the Server class: an FTP server checked in both passive and active mode, a one-shot
 * HTTP listener whose captured headers and body are inspected, and a free port with nothing
 * listening for the connection error.
 */
using System.IO;
using System.Windows.Forms;
using IxneTro;
using Xunit;

namespace Tests
{
	public class IxneTroTests
	{
		[Fact]
		public void ServiceChoiceSwitchesFieldAndProxyControls()
		{
			using (MainForm form = new MainForm())
			{
				form.Show();
				Ui.Get<RadioButton>(form, "rdoHTTP").Checked = true;
				Assert.True(Ui.Get<TextBox>(form, "txtField").Enabled);
				Assert.True(Ui.Get<CheckBox>(form, "chkUseProxy").Enabled);
				Assert.False(Ui.Get<CheckBox>(form, "chkPassiveMode").Enabled);

				Ui.Get<RadioButton>(form, "rdoFTP").Checked = true;
				Assert.False(Ui.Get<TextBox>(form, "txtField").Enabled);
				Assert.False(Ui.Get<CheckBox>(form, "chkUseProxy").Enabled);
				Assert.True(Ui.Get<CheckBox>(form, "chkPassiveMode").Enabled);
			}
		}

		[Fact]
		public void AddAsksForANamedPairAndRemoveDropsIt()
		{
			using (MainForm form = new MainForm())
			{
				form.Show();
				// The dialog opened by the add button gets a name and a value and is confirmed
				// with OK. The list must then hold exactly that pair, with the value in the second
				// column.
				Ui.Answer(() => Ui.Click(form, "btnHeaderAdd"), dlg =>
				{
					Ui.Get<TextBox>(dlg, "txtName").Text = "X-Token";
					Ui.Get<TextBox>(dlg, "txtValue").Text = "42";
					Ui.Click(dlg, "btnOK");
				});
				ListView headers = Ui.Get<ListView>(form, "lstHttpHeaders");
				Assert.Single(headers.Items);
				Assert.Equal("X-Token", headers.Items[0].Text);
				Assert.Equal("42", headers.Items[0].SubItems[1].Text);

				headers.Items[0].Selected = true;
				Ui.Click(form, "btnHeaderRemove");
				Assert.Empty(headers.Items);
			}
		}
	
		/// <summary>
		/// Shows a new form and fills in the service, address, port, local file and remote name;
		/// the caller owns the form and disposes it. HTTP callers pass port 0 and put the port in
		/// the URL instead.
		/// </summary>
		static MainForm UploadForm(bool http, string address, int port, string file, string remote)
		{
			MainForm form = new MainForm();
			form.Show();
			Ui.Get<RadioButton>(form, http ? "rdoHTTP" : "rdoFTP").Checked = true;
			Ui.Get<TextBox>(form, "txtAddress").Text = address;
			// NumericUpDown.Value throws when set outside the control's Minimum to Maximum range,
			// so 0 and the ports chosen by Server.FreePort must fall inside it.
			Ui.Get<NumericUpDown>(form, "udPort").Value = port;
			Ui.Get<TextBox>(form, "txtFile").Text = file;
			Ui.Get<TextBox>(form, "txtRemote").Text = remote;
			return form;
		}

		static string Status(MainForm form)
		{
			return Ui.Get<Label>(form, "lblStatus").Text;
		}

		/// <summary>
		/// Runs once in passive and once in active mode; both runs expect the file's text under its
		/// remote name in the server's folder.
		/// </summary>
		[Theory]
		[InlineData(true)]
		[InlineData(false)]
		public void FtpUploadLandsTheFileUnderItsRemoteName(bool passive)
		{
			string file = Path.Combine(Server.TempFolder(), "local.txt");
			File.WriteAllText(file, "ftp payload");
			using (Server ftp = new Server("ftp"))
			using (MainForm form = UploadForm(false, "127.0.0.1", ftp.Port, file, "remote.txt"))
			{
				Ui.Get<TextBox>(form, "txtAccountName").Text = "user";
				Ui.Get<TextBox>(form, "txtPassword").Text = "pass";
				Ui.Get<CheckBox>(form, "chkPassiveMode").Checked = passive;
				Ui.Click(form, "btnUpload");
				Assert.Equal("Result: OK", Status(form));
				Assert.Equal("ftp payload", File.ReadAllText(Path.Combine(ftp.Folder, "remote.txt")));
			}
		}

		[Fact]
		public void HttpUploadPostsFieldsHeaderAndFile()
		{
			string file = Path.Combine(Server.TempFolder(), "report.txt");
			File.WriteAllText(file, "http payload");
			int port = Server.FreePort();
			// The listener is started before the upload and awaited only after the form is
			// disposed, for up to 10 seconds. Item1 holds the request headers and Item2 the body.
			var request = Server.HttpOnce(port);
			using (MainForm form = UploadForm(true, "http://127.0.0.1:" + port + "/upload", 0, file, "sent.txt"))
			{
				Ui.Get<TextBox>(form, "txtField").Text = "document";
				ListView fields = Ui.Get<ListView>(form, "lstForm");
				fields.Items.Add("name").SubItems.Add("Alice");
				fields.Items.Add("city").SubItems.Add("Paris");
				Ui.Get<ListView>(form, "lstHttpHeaders").Items.Add("X-Token").SubItems.Add("42");
				Ui.Click(form, "btnUpload");
				Assert.Equal("Result: OK", Status(form));
			}
			Assert.True(request.Wait(10000));
			Assert.Equal("42", request.Result.Item1["X-Token"]);
			string body = request.Result.Item2;
			// Each form row must arrive as a multipart part named by its first column. The header
			// must be sent only as an HTTP header and never in the body. The file part takes its
			// name from txtField and its filename from the remote name.
			Assert.Contains("name=\"name\"\r\n\r\nAlice", body);
			Assert.Contains("name=\"city\"\r\n\r\nParis", body);
			Assert.DoesNotContain("X-Token", body);
			Assert.Contains("name=\"document\"; filename=\"sent.txt\"", body);
			Assert.Contains("http payload", body);
		}

		[Fact]
		public void UploadToAClosedPortShowsTheLibraryError()
		{
			string file = Path.Combine(Server.TempFolder(), "local.txt");
			File.WriteAllText(file, "x");
			// A free port with no listener, so the connection is refused and the status must begin
			// with the library's connect error text.
			using (MainForm form = UploadForm(false, "127.0.0.1", Server.FreePort(), file, "r.txt"))
			{
				Ui.Click(form, "btnUpload");
				Assert.StartsWith("Result: Couldn't connect to server", Status(form));
			}
		}
	}
}
