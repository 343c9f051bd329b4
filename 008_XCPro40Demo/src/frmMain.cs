/*
 * The main window of a Windows Forms demo, where the user picks one PDF operation from a set of
 * radio buttons and then opens the dialog for it. Each radio button's CheckedChanged handler
 * stores a code from 1 to 14 in m_Selected and turns the "run viewer" checkbox on or off.
 * btnNext_Click switches on that code and shows the matching dialog modally. It reads the output
 * path where the dialog provides one, disposes the dialog, and may open the path in the default
 * viewer through ShellExecute.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;//for ShellExecute
using XcPro40Demo;

namespace XCPro40Demo
{
	/// <summary>
	/// Summary description for frmMain.
	/// </summary>
	public class frmMain : System.Windows.Forms.Form
	{
		private System.Windows.Forms.RadioButton optMerge;
		private System.Windows.Forms.RadioButton optOptimization;
		private System.Windows.Forms.RadioButton optExtractPages;
		private System.Windows.Forms.RadioButton optExtractImages;
		private System.Windows.Forms.RadioButton optPageInfo;
		private System.Windows.Forms.RadioButton optRotatePage;
		private System.Windows.Forms.RadioButton rdoOutlines;
		private System.Windows.Forms.RadioButton optAddWatermark;
		private System.Windows.Forms.RadioButton optPDFVer;
		private System.Windows.Forms.RadioButton optCropPage;
		private System.Windows.Forms.RadioButton optCopyPage;
		private System.Windows.Forms.RadioButton optRemovePage;
		private System.Windows.Forms.Button btnNext;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.CheckBox chkRun;
		private System.Windows.Forms.Button btnAbout;
		private System.Windows.Forms.RadioButton rdoTextExtract;
		private System.Windows.Forms.RadioButton rbSignDocument;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components;
		/// <summary>
		/// Operation code set by the radio handlers: 1 is merge and so on up to 14 for signing. Any
		/// other value matches no case in btnNext_Click, so Next does nothing.
		/// </summary>
		private int m_Selected;
	  
		public frmMain()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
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
			this.optMerge = new System.Windows.Forms.RadioButton();
			this.optOptimization = new System.Windows.Forms.RadioButton();
			this.optExtractPages = new System.Windows.Forms.RadioButton();
			this.optExtractImages = new System.Windows.Forms.RadioButton();
			this.optPageInfo = new System.Windows.Forms.RadioButton();
			this.optRotatePage = new System.Windows.Forms.RadioButton();
			this.rdoOutlines = new System.Windows.Forms.RadioButton();
			this.optAddWatermark = new System.Windows.Forms.RadioButton();
			this.optPDFVer = new System.Windows.Forms.RadioButton();
			this.optCropPage = new System.Windows.Forms.RadioButton();
			this.optCopyPage = new System.Windows.Forms.RadioButton();
			this.optRemovePage = new System.Windows.Forms.RadioButton();
			this.chkRun = new System.Windows.Forms.CheckBox();
			this.btnNext = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnAbout = new System.Windows.Forms.Button();
			this.rdoTextExtract = new System.Windows.Forms.RadioButton();
			this.rbSignDocument = new System.Windows.Forms.RadioButton();
			this.SuspendLayout();
			// 
			// optMerge
			// 
			this.optMerge.Checked = true;
			this.optMerge.Location = new System.Drawing.Point(8, 16);
			this.optMerge.Name = "optMerge";
			this.optMerge.Size = new System.Drawing.Size(80, 16);
			this.optMerge.TabIndex = 0;
			this.optMerge.TabStop = true;
			this.optMerge.Text = "Merge files";
			this.optMerge.CheckedChanged += new System.EventHandler(this.optMerge_CheckedChanged);
			// 
			// optOptimization
			// 
			this.optOptimization.Location = new System.Drawing.Point(8, 38);
			this.optOptimization.Name = "optOptimization";
			this.optOptimization.Size = new System.Drawing.Size(88, 24);
			this.optOptimization.TabIndex = 1;
			this.optOptimization.Text = "Optimization";
			this.optOptimization.CheckedChanged += new System.EventHandler(this.optOptimization_CheckedChanged);
			// 
			// optExtractPages
			// 
			this.optExtractPages.Location = new System.Drawing.Point(8, 68);
			this.optExtractPages.Name = "optExtractPages";
			this.optExtractPages.Size = new System.Drawing.Size(96, 24);
			this.optExtractPages.TabIndex = 2;
			this.optExtractPages.Text = "Extract pages";
			this.optExtractPages.CheckedChanged += new System.EventHandler(this.optExtractPages_CheckedChanged);
			// 
			// optExtractImages
			// 
			this.optExtractImages.Location = new System.Drawing.Point(8, 98);
			this.optExtractImages.Name = "optExtractImages";
			this.optExtractImages.Size = new System.Drawing.Size(104, 24);
			this.optExtractImages.TabIndex = 3;
			this.optExtractImages.Text = "Extract images";
			this.optExtractImages.CheckedChanged += new System.EventHandler(this.optExtractImages_CheckedChanged);
			// 
			// optPageInfo
			// 
			this.optPageInfo.Location = new System.Drawing.Point(8, 128);
			this.optPageInfo.Name = "optPageInfo";
			this.optPageInfo.Size = new System.Drawing.Size(112, 24);
			this.optPageInfo.TabIndex = 4;
			this.optPageInfo.Text = "Page information";
			this.optPageInfo.CheckedChanged += new System.EventHandler(this.optPageInfo_CheckedChanged);
			// 
			// optRotatePage
			// 
			this.optRotatePage.Location = new System.Drawing.Point(8, 158);
			this.optRotatePage.Name = "optRotatePage";
			this.optRotatePage.Size = new System.Drawing.Size(104, 24);
			this.optRotatePage.TabIndex = 5;
			this.optRotatePage.Text = "Rotate page";
			this.optRotatePage.CheckedChanged += new System.EventHandler(this.optRotatePage_CheckedChanged);
			// 
			// rdoOutlines
			// 
			this.rdoOutlines.Location = new System.Drawing.Point(8, 188);
			this.rdoOutlines.Name = "rdoOutlines";
			this.rdoOutlines.Size = new System.Drawing.Size(104, 24);
			this.rdoOutlines.TabIndex = 6;
			this.rdoOutlines.Text = "Outlines";
			this.rdoOutlines.CheckedChanged += new System.EventHandler(this.rdoOutlines_CheckedChanged);
			// 
			// optAddWatermark
			// 
			this.optAddWatermark.Location = new System.Drawing.Point(224, 12);
			this.optAddWatermark.Name = "optAddWatermark";
			this.optAddWatermark.Size = new System.Drawing.Size(104, 24);
			this.optAddWatermark.TabIndex = 7;
			this.optAddWatermark.Text = "Add watermark";
			this.optAddWatermark.CheckedChanged += new System.EventHandler(this.optAddWatermark_CheckedChanged);
			// 
			// optPDFVer
			// 
			this.optPDFVer.Location = new System.Drawing.Point(224, 38);
			this.optPDFVer.Name = "optPDFVer";
			this.optPDFVer.Size = new System.Drawing.Size(120, 24);
			this.optPDFVer.TabIndex = 8;
			this.optPDFVer.Text = "Reset PDF version";
			this.optPDFVer.CheckedChanged += new System.EventHandler(this.optPDFVer_CheckedChanged);
			// 
			// optCropPage
			// 
			this.optCropPage.Location = new System.Drawing.Point(224, 68);
			this.optCropPage.Name = "optCropPage";
			this.optCropPage.Size = new System.Drawing.Size(104, 24);
			this.optCropPage.TabIndex = 9;
			this.optCropPage.Text = "Crop page";
			this.optCropPage.CheckedChanged += new System.EventHandler(this.optCropPage_CheckedChanged);
			// 
			// optCopyPage
			// 
			this.optCopyPage.Location = new System.Drawing.Point(224, 98);
			this.optCopyPage.Name = "optCopyPage";
			this.optCopyPage.Size = new System.Drawing.Size(104, 24);
			this.optCopyPage.TabIndex = 10;
			this.optCopyPage.Text = "Copy page";
			this.optCopyPage.CheckedChanged += new System.EventHandler(this.optCopyPage_CheckedChanged);
			// 
			// optRemovePage
			// 
			this.optRemovePage.Location = new System.Drawing.Point(224, 128);
			this.optRemovePage.Name = "optRemovePage";
			this.optRemovePage.Size = new System.Drawing.Size(104, 24);
			this.optRemovePage.TabIndex = 11;
			this.optRemovePage.Text = "Remove page";
			this.optRemovePage.CheckedChanged += new System.EventHandler(this.optRemovePage_CheckedChanged);
			// 
			// chkRun
			// 
			this.chkRun.Checked = true;
			this.chkRun.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkRun.Location = new System.Drawing.Point(8, 218);
			this.chkRun.Name = "chkRun";
			this.chkRun.Size = new System.Drawing.Size(224, 24);
			this.chkRun.TabIndex = 12;
			this.chkRun.Text = "Run default PDF viewer after operation";
			// 
			// btnNext
			// 
			this.btnNext.Location = new System.Drawing.Point(168, 248);
			this.btnNext.Name = "btnNext";
			this.btnNext.Size = new System.Drawing.Size(75, 23);
			this.btnNext.TabIndex = 13;
			this.btnNext.Text = "Next";
			this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Location = new System.Drawing.Point(256, 248);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(75, 23);
			this.btnCancel.TabIndex = 14;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// btnAbout
			// 
			this.btnAbout.Location = new System.Drawing.Point(8, 248);
			this.btnAbout.Name = "btnAbout";
			this.btnAbout.Size = new System.Drawing.Size(80, 24);
			this.btnAbout.TabIndex = 15;
			this.btnAbout.Text = "About";
			this.btnAbout.Click += new System.EventHandler(this.btnAbout_Click);
			// 
			// rdoTextExtract
			// 
			this.rdoTextExtract.Location = new System.Drawing.Point(224, 158);
			this.rdoTextExtract.Name = "rdoTextExtract";
			this.rdoTextExtract.Size = new System.Drawing.Size(104, 24);
			this.rdoTextExtract.TabIndex = 16;
			this.rdoTextExtract.Text = "Text Extraction";
			this.rdoTextExtract.CheckedChanged += new System.EventHandler(this.rdoTextExtract_CheckedChanged);
			// 
			// rbSignDocument
			// 
			this.rbSignDocument.Location = new System.Drawing.Point(224, 188);
			this.rbSignDocument.Name = "rbSignDocument";
			this.rbSignDocument.Size = new System.Drawing.Size(104, 24);
			this.rbSignDocument.TabIndex = 17;
			this.rbSignDocument.Text = "Sing Document";
			this.rbSignDocument.CheckedChanged += new System.EventHandler(this.rbSignDocument_CheckedChanged);
			// 
			// frmMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(344, 279);
			this.Controls.Add(this.rbSignDocument);
			this.Controls.Add(this.rdoTextExtract);
			this.Controls.Add(this.btnAbout);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnNext);
			this.Controls.Add(this.chkRun);
			this.Controls.Add(this.optRemovePage);
			this.Controls.Add(this.optCopyPage);
			this.Controls.Add(this.optCropPage);
			this.Controls.Add(this.optPDFVer);
			this.Controls.Add(this.optAddWatermark);
			this.Controls.Add(this.rdoOutlines);
			this.Controls.Add(this.optRotatePage);
			this.Controls.Add(this.optPageInfo);
			this.Controls.Add(this.optExtractImages);
			this.Controls.Add(this.optExtractPages);
			this.Controls.Add(this.optOptimization);
			this.Controls.Add(this.optMerge);
			this.Name = "frmMain";
			this.Text = "XCPro40 C# Demo";
			this.Load += new System.EventHandler(this.frmMain_Load);
			this.ResumeLayout(false);
		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main()
		{
			// Closing this form ends the message loop, so closing it ends the application.
			Application.Run(new frmMain());
		}

		/// <summary>
		/// optMerge is marked checked in InitializeComponent before its handler is attached, so no
		/// event sets the code. The field would stay 0 without this line.
		/// </summary>
		private void frmMain_Load(object sender, System.EventArgs e)
		{
			m_Selected = 1;
		}

		/// <summary>
		/// The int return value is ignored by ViewPdf, so a failed launch is not reported.
		/// </summary>
		[DllImport("shell32", EntryPoint="ShellExecute")]
		public static extern int ShellExecute(int hwnd, string lpOperation, string lpFile, string lpParameters, string lpDirectory, int nShowCmd);
		public void ViewPdf(string filename)
		{
			//Runs the default viewer for the PDF document
			const int SW_SHOWNORMAL = 1;
			// The "open" verb starts whatever program is registered for the file's type. An hwnd
			// of 0 gives the launched program no owner window.
			ShellExecute(0, "open", filename, "", "", SW_SHOWNORMAL);
		}

		private void btnNext_Click(object sender, System.EventArgs e)
		{
			Form frm = null;
			String str="";
			// Starts as OK so the check at the end depends only on the dialog's answer and on str.
			// If no case runs, str stays empty and nothing is opened.
			DialogResult result = DialogResult.OK;
			switch(m_Selected) 
			{
				// Cases 2, 5, 9 and 13 force str to "", so they never open a viewer. Disabling
				// chkRun for them leaves its Checked value as it was.
				case 1:
				{
					frm = new frmMerge();                                     
					result = frm.ShowDialog(this);
					// The output path is read after ShowDialog returns but before the form is
					// disposed below. This order has to be kept when adding a case.
					str = ((frmMerge)frm).GetOutputStr();
					break;
				}
				case 2:
				{
					frm = new frmOptimization();									 
					result = frm.ShowDialog(this);
					str="";			
					break;
				}
				case 3:
				{
					frm = new frmExtractPages();									 
					result = frm.ShowDialog(this);
					str = ((frmExtractPages)frm).GetOutputStr();			
					break;
				}
				case 4:
				{
					frm = new frmExtractImages();									 
					result = frm.ShowDialog(this);
					str = ((frmExtractImages)frm).GetOutputStr();			
					break;
				}
				case 5:
				{
					frm = new frmPageInfo();									 
					result = frm.ShowDialog(this);
					str="";		
					break;
				}
				case 6:
				{
					frm = new frmRotatePage();									 
					result = frm.ShowDialog(this);
					str = ((frmRotatePage)frm).GetOutputStr();					
					break;
				}
				case 7:
				{
					frm = new frmOutlines();									 
					result = frm.ShowDialog(this);
					str = ((frmOutlines)frm).GetOutputStr();					
					break;
				}
				case 8:
				{
					frm = new frmWatermark();									 
					result = frm.ShowDialog(this);
					str = ((frmWatermark)frm).GetOutputStr();							
					break;
				}
				case 9:
				{
					frm = new frmPDFVer();									 
					result = frm.ShowDialog(this);
					str="";				
					break;
				}
				case 10:
				{
					frm = new frmCropPage();									 
					result = frm.ShowDialog(this);
					str = ((frmCropPage)frm).GetOutputStr();				
					break;
				}
				case 11:
				{
					frm = new frmCopyPage();									 
					result = frm.ShowDialog(this);
					str = ((frmCopyPage)frm).GetOutputStr();				
					break;
				}
				case 12:
				{
					frm = new frmRemove();									 
					result = frm.ShowDialog(this);
					str=((frmRemove)frm).GetOutputStr();					
					break;
				}
				case 13:
				{
					frm = new frmTextExtraction();									 
					result = frm.ShowDialog(this);
					str = "";					
					break;
				}
				case 14:
				{
					frm = new frmSignDocument();									 
					result = frm.ShowDialog(this);
					str=((frmSignDocument)frm).GetOutputStr();					
					break;
				}                                 
			}
			// A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
			// released here.
			if (frm != null)
				frm.Dispose();
			// All three must hold. For example, if a merge dialog returns Cancel, or chkRun is
			// unticked, or the path is empty, no viewer starts.
			if((result == DialogResult.OK) && chkRun.Checked && (str != ""))
			{
				//Run default PDF Viewer					
				ViewPdf(str);
			}			
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			// This is the form passed to Application.Run, so closing it exits the program.
			this.Close();
		}

		/// <summary>
		/// None of the radio handlers tests Checked, so each one also runs when its button is
		/// unchecked. The code that remains is whatever the last handler to run wrote.
		/// </summary>
		private void optMerge_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 1;
			chkRun.Enabled = true;
		}

		private void optOptimization_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 2;
			// Disabled only for codes 2, 4, 5, 9 and 13. Code 4 still reads an output path, so a
			// ticked chkRun can still open a viewer for it.
			chkRun.Enabled = false;
		}

		private void optExtractPages_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 3;
			chkRun.Enabled = true;
		}

		private void optExtractImages_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 4;
			chkRun.Enabled = false;
		}

		private void optPageInfo_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 5;
			chkRun.Enabled = false;
		}

		private void optRotatePage_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 6;
			chkRun.Enabled = true;
		}

		private void rdoOutlines_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 7;
			chkRun.Enabled = true;
		}

		private void optAddWatermark_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 8;
			chkRun.Enabled = true;
		}

		private void optPDFVer_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 9;
			chkRun.Enabled = false;
		}

		private void optCropPage_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 10;
			chkRun.Enabled = true;
		}

		private void optCopyPage_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 11;
			chkRun.Enabled = true;
		}

		private void optRemovePage_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Selected = 12;
			chkRun.Enabled = true;
		}

		private void btnAbout_Click(object sender, System.EventArgs e)
		{
		    // The About dialog is shown modally and disposed once it closes, the same way
		    // btnNext_Click handles its dialogs.
		    frmAbout frm = new frmAbout();
			frm.ShowDialog(this);
			frm.Dispose();
		}

		private void rdoTextExtract_CheckedChanged(object sender, System.EventArgs e)
		{
			// Code 13 is one of the cases in btnNext_Click that sets no output path, which matches
			// disabling the checkbox here.
			m_Selected = 13;
			chkRun.Enabled = false;		
		}

		private void rbSignDocument_CheckedChanged(object sender, System.EventArgs e)
		{
			// Code 14 reads an output path from the signing dialog, so the viewer option is left
			// available.
			m_Selected = 14;
			chkRun.Enabled = true;
		}
	}
}
