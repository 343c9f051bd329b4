/*
 * A modal Windows Forms dialog that collects an input PDF, a certificate file and its password, a
 * reason, a location and an output path, then signs through xcpro40. btnOK_Click creates a library
 * instance and reads the input. It calls PXCp_SignDocumentW only if the read succeeded, and it
 * deletes the instance whatever the outcome. On success it keeps the output path for GetOutputStr
 * and closes with DialogResult.OK. The three file boxes are read-only, so their text comes only
 * from the browse dialogs.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using XcPro40Demo;

namespace XCPro40Demo
{
	/// <summary>
	/// Signs a PDF with a certificate from a PKCS#12 file, with a reason and a location, and
	/// writes the signed copy to the output file.
	/// </summary>
	public class frmSignDocument : System.Windows.Forms.Form
	{
		/// <summary>
		/// Writes the document to outFile with a signature field and a detached PKCS#7 signature
		/// made with the certificate and key in certFile.
		/// </summary>
		[DllImport("xcpro40", CharSet=CharSet.Unicode)]
		public static extern int PXCp_SignDocumentW(int pdf, string certFile, string password, string reason, string location, string outFile);

		private System.Windows.Forms.Label lblInput;
		private System.Windows.Forms.TextBox txtInputPDF;
		private System.Windows.Forms.Button btnInputPDF;
		private System.Windows.Forms.Label lblCertificate;
		private System.Windows.Forms.TextBox txtCertificate;
		private System.Windows.Forms.Button btnCertificate;
		private System.Windows.Forms.Label lblPassword;
		private System.Windows.Forms.TextBox txtPassword;
		private System.Windows.Forms.Label lblReason;
		private System.Windows.Forms.TextBox txtReason;
		private System.Windows.Forms.Label lblLocation;
		private System.Windows.Forms.TextBox txtLocation;
		private System.Windows.Forms.Label lblOutput;
		private System.Windows.Forms.TextBox txtOutputPDF;
		private System.Windows.Forms.Button btnOutputPDF;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.OpenFileDialog openFileDlg;
		private System.Windows.Forms.SaveFileDialog saveFileDlg;
		/// <summary>
		/// Stays empty unless a signing succeeded; callers read it through GetOutputStr after
		/// ShowDialog returns OK.
		/// </summary>
		private string m_strToOutput = "";

		public frmSignDocument()
		{
			InitializeComponent();
		}

		public string GetOutputStr()
		{
			return m_strToOutput;
		}

		private void btnInputPDF_Click(object sender, System.EventArgs e)
		{
			// One open dialog serves both the PDF and the certificate, so each handler sets its
			// own filter before showing it.
			openFileDlg.Filter = "PDF Files|*.pdf";
			if (DialogResult.OK == openFileDlg.ShowDialog(this))
				txtInputPDF.Text = openFileDlg.FileName;
		}

		private void btnCertificate_Click(object sender, System.EventArgs e)
		{
			openFileDlg.Filter = "PKCS#12 Certificates|*.pfx;*.p12|All Files|*.*";
			if (DialogResult.OK == openFileDlg.ShowDialog(this))
				txtCertificate.Text = openFileDlg.FileName;
		}

		private void btnOutputPDF_Click(object sender, System.EventArgs e)
		{
			saveFileDlg.Filter = "PDF Files|*.pdf";
			if (DialogResult.OK == saveFileDlg.ShowDialog(this))
				txtOutputPDF.Text = saveFileDlg.FileName;
		}

		private void btnOK_Click(object sender, System.EventArgs e)
		{
			if (txtInputPDF.Text == "" || txtCertificate.Text == "" || txtOutputPDF.Text == "")
			{
				MessageBox.Show(this, "Select the PDF, the certificate and the output file", Text);
				return;
			}
			int pdf = 0;
			// Only the read's status decides whether signing runs; the status from Init is
			// replaced by it.
			int res = XCPro40_Defs.PXCp_Init(ref pdf, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode);
			res = XCPro40_Defs.PXCp_ReadDocumentW(pdf, txtInputPDF.Text, 0);
			if (PXCp_Error.IS_DS_SUCCESSFUL(res))
				res = PXCp_SignDocumentW(pdf, txtCertificate.Text, txtPassword.Text, txtReason.Text, txtLocation.Text, txtOutputPDF.Text);
			// The instance is deleted before the result is checked, so it is released on both the
			// success and the error path.
			XCPro40_Defs.PXCp_Delete(pdf);
			if (PXCp_Error.IS_DS_FAILED(res))
			{
				PXCp_Error.ShowDSErrorString(this, res);
				return;
			}
			m_strToOutput = txtOutputPDF.Text;
			DialogResult = DialogResult.OK;
			Close();
		}

		/// <summary>
		/// A modal form closed without setting DialogResult returns Cancel from ShowDialog, so the
		/// caller sees the dialog as cancelled.
		/// </summary>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			Close();
		}

		private void InitializeComponent()
		{
			this.lblInput = new System.Windows.Forms.Label();
			this.txtInputPDF = new System.Windows.Forms.TextBox();
			this.btnInputPDF = new System.Windows.Forms.Button();
			this.lblCertificate = new System.Windows.Forms.Label();
			this.txtCertificate = new System.Windows.Forms.TextBox();
			this.btnCertificate = new System.Windows.Forms.Button();
			this.lblPassword = new System.Windows.Forms.Label();
			this.txtPassword = new System.Windows.Forms.TextBox();
			this.lblReason = new System.Windows.Forms.Label();
			this.txtReason = new System.Windows.Forms.TextBox();
			this.lblLocation = new System.Windows.Forms.Label();
			this.txtLocation = new System.Windows.Forms.TextBox();
			this.lblOutput = new System.Windows.Forms.Label();
			this.txtOutputPDF = new System.Windows.Forms.TextBox();
			this.btnOutputPDF = new System.Windows.Forms.Button();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.openFileDlg = new System.Windows.Forms.OpenFileDialog();
			this.saveFileDlg = new System.Windows.Forms.SaveFileDialog();
			this.SuspendLayout();
			Label[] labels = { lblInput, lblCertificate, lblPassword, lblReason, lblLocation, lblOutput };
			string[] captions = { "Input PDF:", "Certificate:", "Password:", "Reason:", "Location:", "Output PDF:" };
			TextBox[] boxes = { txtInputPDF, txtCertificate, txtPassword, txtReason, txtLocation, txtOutputPDF };
			for (int i = 0; i < labels.Length; i++)
			{
				labels[i].Location = new System.Drawing.Point(12, 15 + 30 * i);
				labels[i].Size = new System.Drawing.Size(80, 16);
				labels[i].Text = captions[i];
				boxes[i].Location = new System.Drawing.Point(96, 12 + 30 * i);
				boxes[i].Size = new System.Drawing.Size(250, 20);
			}
			this.txtInputPDF.ReadOnly = true;
			this.txtCertificate.ReadOnly = true;
			this.txtOutputPDF.ReadOnly = true;
			this.txtPassword.PasswordChar = '*';
			this.btnInputPDF.Location = new System.Drawing.Point(354, 10);
			this.btnInputPDF.Text = "Browse...";
			this.btnInputPDF.Click += new System.EventHandler(this.btnInputPDF_Click);
			this.btnCertificate.Location = new System.Drawing.Point(354, 40);
			this.btnCertificate.Text = "Browse...";
			this.btnCertificate.Click += new System.EventHandler(this.btnCertificate_Click);
			this.btnOutputPDF.Location = new System.Drawing.Point(354, 160);
			this.btnOutputPDF.Text = "Browse...";
			this.btnOutputPDF.Click += new System.EventHandler(this.btnOutputPDF_Click);
			this.btnOK.Location = new System.Drawing.Point(273, 198);
			this.btnOK.Text = "OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			this.btnCancel.Location = new System.Drawing.Point(354, 198);
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(442, 234);
			this.Controls.AddRange(labels);
			this.Controls.AddRange(boxes);
			this.Controls.AddRange(new System.Windows.Forms.Control[] { this.btnInputPDF, this.btnCertificate, this.btnOutputPDF, this.btnOK, this.btnCancel });
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Sign Document";
			this.ResumeLayout(false);
		}
	}
}
