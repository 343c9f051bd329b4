/*
 * Drives the WinForms demo's main window inside the test process. Next shows a new frmMain, checks
 * one radio button and clicks Next inside Ui.Answer, so the modal dialog it opens goes to the
 * answer callback. Pick does the same for a file dialog, filling in a path and confirming it. Sign
 * makes a one-page PDF and a self-signed certificate, then fills the sign dialog and presses OK.
 * If that shows any message box, Sign closes the dialog and throws the first message's text as an
 * InvalidOperationException.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace Tests
{
	public class XcPro008Tests
	{
		/// <summary>Selects option radio in 008's main window and presses Next, answering the dialog.</summary>
		static void Next(string radio, Action<Form> answer)
		{
			using (XCPro40Demo.frmMain main = new XCPro40Demo.frmMain())
			{
				main.Show();
				Ui.Get<RadioButton>(main, radio).Checked = true;
				Ui.Answer(() => Ui.Click(main, "btnNext"), answer);
			}
		}

		static void Pick(Form form, string button, string file)
		{
			Ui.Answer(() => Ui.Click(form, button), Ui.File(file));
		}

		[Fact]
		public void EveryOptionOpensItsDialog()
		{
			string[,] options = {
				{ "optMerge", "frmMerge" }, { "optOptimization", "frmOptimization" }, { "optExtractPages", "frmExtractPages" },
				{ "optExtractImages", "frmExtractImages" }, { "optPageInfo", "frmPageInfo" }, { "optRotatePage", "frmRotatePage" },
				{ "rdoOutlines", "frmOutlines" }, { "optAddWatermark", "frmWatermark" }, { "optPDFVer", "frmPDFVer" },
				{ "optCropPage", "frmCropPage" }, { "optCopyPage", "frmCopyPage" }, { "optRemovePage", "frmRemove" },
				{ "rdoTextExtract", "frmTextExtraction" }, { "rbSignDocument", "frmSignDocument" } };
			for (int i = 0; i < options.GetLength(0); i++)
			{
				string opened = null;
				// Closing the dialog ends its modal loop, so Next returns and the next option can
				// run.
				Next(options[i, 0], f => { opened = f.GetType().FullName; f.Close(); });
				// Only the sign dialog, the 14th pair, lives under the XCPro40Demo namespace; the
				// rest are under XcPro40Demo.
				Assert.Equal((i == 13 ? "XCPro40Demo." : "XcPro40Demo.") + options[i, 1], opened);
			}
		}

		[Fact]
		public void MergeRunsFromTheMainWindow()
		{
			string out1 = Path.Combine(Server.TempFolder(), "merged.pdf");
			Next("optMerge", dlg =>
			{
				Pick(dlg, "btnSelect", Pdfs.Make("a.pdf", 612, 792));
				Pick(dlg, "btnSelect", Pdfs.Make("b.pdf", 612, 792, 612, 792));
				Pick(dlg, "btnOutputPDF", out1);
				Ui.Click(dlg, "btnOK");
			});
			// The untrimmed qpdf output keeps its newline; 1 + 2 input pages give 3.
			Assert.Equal("3\n", Pdfs.Run("qpdf", "--show-npages " + out1));
		}

		/// <summary>A self-signed certificate and its key in a PKCS#12 file with password "secret".</summary>
		static string Certificate()
		{
			string dir = Server.TempFolder();
			// -nodes leaves the key unencrypted, so the export step below reads it without a
			// passphrase.
			Pdfs.Run("openssl", "req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=Tester -keyout " + dir + "/k.pem -out " + dir + "/c.pem");
			// The PKCS#12 password "secret" is what the valid-signature test types in.
			Pdfs.Run("openssl", "pkcs12 -export -in " + dir + "/c.pem -inkey " + dir + "/k.pem -passout pass:secret -out " + dir + "/c.p12");
			return dir + "/c.p12";
		}

		static void Sign(string output, string password)
		{
			string pdf = Pdfs.Make("s.pdf", 612, 792), cert = Certificate();
			Next("rbSignDocument", dlg =>
			{
				Pick(dlg, "btnInputPDF", pdf);
				Pick(dlg, "btnCertificate", cert);
				Ui.Get<TextBox>(dlg, "txtPassword").Text = password;
				Ui.Get<TextBox>(dlg, "txtReason").Text = "Approved";
				Ui.Get<TextBox>(dlg, "txtLocation").Text = "Paris";
				Pick(dlg, "btnOutputPDF", output);
				// Ui.Ok closes the first message box; its text is collected in shown.
				var shown = Ui.Answer(() => Ui.Click(dlg, "btnOK"), Ui.Ok);
				if (shown.Count > 0)
				{
					// Closed first, so its modal loop ends before the exception leaves the answer.
					dlg.Close();
					throw new InvalidOperationException(shown[0]);
				}
			});
		}

		[Fact]
		public void SigningWritesAValidSignature()
		{
			string output = Path.Combine(Server.TempFolder(), "signed.pdf");
			Sign(output, "secret");
			string report = Pdfs.Run("pdfsig", output);
			Assert.Contains("Signature Validation: Signature is Valid.", report);
			Assert.Contains("Signer Certificate Common Name: Tester", report);
		}

		[Fact]
		public void WrongPasswordShowsTheErrorAndWritesNothing()
		{
			string output = Path.Combine(Server.TempFolder(), "signed.pdf");
			Exception e = Assert.Throws<InvalidOperationException>(() => Sign(output, "wrong"));
			Assert.StartsWith("Cannot open the certificate (wrong password?)", e.Message);
			// With the wrong password, no signed file may be written.
			Assert.False(File.Exists(output));
		}
	}
}
