using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace XCProDemo_aspnet
{
	/// <summary>
	/// A page that works on one uploaded PDF: Upload opens it (kept in the session through
	/// PageData), Process runs the page's operation, writes tmp/Result.pdf and redirects the
	/// browser to it, Return goes back to the main page.
	/// </summary>
	public abstract class PdfOperationPage : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Button btnAdd;
		protected System.Web.UI.WebControls.Button btnProcess;
		protected System.Web.UI.WebControls.Button btnReturn;
		protected System.Web.UI.WebControls.TextBox txtInputPDF;
		protected System.Web.UI.WebControls.TextBox txtPagesCnt;
		protected System.Web.UI.WebControls.Label lblStatus;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;
		protected PageData m_Data;

		/// <summary>The operation on the open document; returns the library's status.</summary>
		protected abstract int Process(int pdf);

		protected override void OnInit(EventArgs e)
		{
			btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			btnProcess.Click += new System.EventHandler(this.btnProcess_Click);
			btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
			base.OnInit(e);
		}

		protected override void OnLoad(EventArgs e)
		{
			m_Data = new PageData(Session);
			if (!IsPostBack)
				btnProcess.Enabled = false;
			base.OnLoad(e);
		}

		private void btnAdd_Click(object sender, System.EventArgs e)
		{
			m_Data.Unload(true);
			string strFileName = common.DownloadFileToDir(this, inpBrowse.ID, inpBrowse.PostedFile, lblStatus);
			if (strFileName == null)
				return;
			int nDoc, nPagesCount = 0;
			int nRes = XCPro_Defs.PXCp_Init(out nDoc, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode);
			nRes = XCPro_Defs.PXCp_ReadDocumentW(nDoc, strFileName, 0);
			if (PXCp_Error.IS_DS_SUCCESSFUL(nRes))
				nRes = XCPro_Defs.PXCp_GetPagesCount(nDoc, out nPagesCount);
			m_Data.PDF = nDoc;
			if (!PXCp_Error.IS_DS_SUCCESSFUL(nRes))
			{
				m_Data.Unload(true);
				common.DisplayRes(true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
				return;
			}
			m_Data.File = strFileName;
			m_Data.PagesCount = nPagesCount;
			txtInputPDF.Text = inpBrowse.PostedFile.FileName;
			txtPagesCnt.Text = nPagesCount.ToString();
			btnProcess.Enabled = true;
		}

		private void btnProcess_Click(object sender, System.EventArgs e)
		{
			int nRes = Process(m_Data.PDF);
			if (PXCp_Error.IS_DS_SUCCESSFUL(nRes))
				nRes = XCPro_Defs.PXCp_WriteDocumentW(m_Data.PDF, common.GetResultPDFName(Request),
					XCPro_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0);
			if (!PXCp_Error.IS_DS_SUCCESSFUL(nRes))
			{
				common.DisplayRes(true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
				return;
			}
			m_Data.Unload(true);
			Response.Redirect("tmp/Result.pdf");
		}

		private void btnReturn_Click(object sender, System.EventArgs e)
		{
			m_Data.Unload(true);
			common.GoToMainPage(this);
		}
	}

	/// <summary>Optimizes the uploaded PDF: unused fonts, named destinations, stream compression.</summary>
	public class frmOptimization : PdfOperationPage
	{
		protected override int Process(int pdf)
		{
			int nRes = XCPro_Defs.PXCp_OptimizeFonts(pdf, 0);
			if (PXCp_Error.IS_DS_SUCCESSFUL(nRes))
				nRes = XCPro_Defs.PXCp_OptimizeRemoveNamedDests(pdf);
			if (PXCp_Error.IS_DS_SUCCESSFUL(nRes))
				nRes = XCPro_Defs.PXCp_OptimizeStreamCompression(pdf);
			return nRes;
		}
	}

	/// <summary>Rotates one page (from 1) by 90, 180 or 270 degrees.</summary>
	public class frmRotatePage : PdfOperationPage
	{
		protected System.Web.UI.WebControls.TextBox txtPageNum;
		protected System.Web.UI.WebControls.DropDownList cmbAngle;

		protected override int Process(int pdf)
		{
			return XCPro_Defs.PXCp_PageSetRotate(pdf, Convert.ToInt32(txtPageNum.Text) - 1, Convert.ToInt32(cmbAngle.SelectedItem.Text));
		}
	}

	/// <summary>
	/// The page operations of the desktop toolbox: remove a page, copy a page range into a new
	/// document, crop a page.
	/// </summary>
	public class frmPageOper : PdfOperationPage
	{
		protected System.Web.UI.WebControls.RadioButtonList rdoOper;
		protected System.Web.UI.WebControls.TextBox txtFrom;
		protected System.Web.UI.WebControls.TextBox txtTo;
		protected System.Web.UI.WebControls.TextBox txtLeft;
		protected System.Web.UI.WebControls.TextBox txtTop;
		protected System.Web.UI.WebControls.TextBox txtRight;
		protected System.Web.UI.WebControls.TextBox txtBottom;

		protected override int Process(int pdf)
		{
			int nFrom = Convert.ToInt32(txtFrom.Text) - 1;
			switch (rdoOper.SelectedIndex)
			{
				case 0:
					return XCPro_Defs.PXCp_RemovePage(pdf, nFrom);
				case 1:
				{
					// The range goes into a new document, which then takes the old one's place.
					int nNewDoc;
					XCPro_Defs.PXCp_Init(out nNewDoc, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode);
					XCPro_Defs.PXCp_CopyPageRange[] pRange = new XCPro_Defs.PXCp_CopyPageRange[1];
					pRange[0].StartPage = nFrom;
					pRange[0].EndPage = Convert.ToInt32(txtTo.Text) - 1;
					pRange[0].InsertBefore = -1;
					int nRes = XCPro_Defs.PXCp_InsertPagesTo(pdf, nNewDoc, pRange, 1, 0);
					m_Data.Unload(true);
					m_Data.PDF = nNewDoc;
					return nRes;
				}
				default:
				{
					XCPro_Defs.PXC_RectF rect;
					rect.left = Convert.ToDouble(txtLeft.Text);
					rect.top = Convert.ToDouble(txtTop.Text);
					rect.right = Convert.ToDouble(txtRight.Text);
					rect.bottom = Convert.ToDouble(txtBottom.Text);
					return XCPro_Defs.PXCp_PageSetBox(pdf, nFrom, XCPro_Defs.PXC_PageBox.PB_CropBox, ref rect);
				}
			}
		}
	}
}
