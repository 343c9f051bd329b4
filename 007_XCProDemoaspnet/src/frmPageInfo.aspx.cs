/*
 * Web page that opens an uploaded PDF and shows, read-only, one chosen box and the rotation of one
 * page plus six document info fields. The open document's handle, file name and page count are
 * kept in ViewState, so they come back with each postback; the handle is deleted before another
 * upload and on Return. Uploading, changing the box list and the page-number button all end in
 * DisplayPageInfo, which takes the page from the text box and the box type from m_nBoxes by the
 * list's index.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.UI;
using System.Web.SessionState;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace XCProDemo_aspnet
{
	public class frmPageInformation : Page
	{
		protected System.Web.UI.WebControls.Label lblStatus;
		protected System.Web.UI.WebControls.Button btnReturn;
		protected System.Web.UI.WebControls.Label lblBrowseFile;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;
		protected System.Web.UI.WebControls.Button btnPageNum;
		protected System.Web.UI.WebControls.Button btnAdd;
		protected System.Web.UI.WebControls.TextBox txtPagesCnt;
		protected System.Web.UI.WebControls.TextBox txtInputPDF;
		protected System.Web.UI.WebControls.TextBox txtPageNum;
		protected System.Web.UI.WebControls.TextBox txtTitle;
		protected System.Web.UI.WebControls.TextBox txtAuthor;
		protected System.Web.UI.WebControls.TextBox txtSubject;
		protected System.Web.UI.WebControls.TextBox txtKeywords;
		protected System.Web.UI.WebControls.TextBox txtCreator;
		protected System.Web.UI.WebControls.TextBox txtProducer;
		protected System.Web.UI.WebControls.DropDownList cmbCoord;
		protected System.Web.UI.WebControls.TextBox txtLeft;
		protected System.Web.UI.WebControls.TextBox txtTop;
		protected System.Web.UI.WebControls.TextBox txtRight;
		protected System.Web.UI.WebControls.TextBox txtBottom;
		protected System.Web.UI.WebControls.TextBox txtRotateAngle;
	  
		/// <summary>
		/// 0 means no document is open; Page_Load sets it on the first request so that the unboxing
		/// cast always has a value to read.
		/// </summary>
		private int m_PDF
		{
			get { return (int)ViewState["m_PDF"];}
			set { ViewState["m_PDF"] = value;}
		}
		private int m_PagesCount
		{
			get { return (int)ViewState["m_PagesCount"];}
			set { ViewState["m_PagesCount"] = value;}
		}
		private string m_FileName
		{
			get { return (string)ViewState["m_FileName"];}
			set { ViewState["m_FileName"] = value;}
		}
		/// <summary>
		/// Static, so one array is shared by every request; it is filled in the same order as
		/// cmbCoord's items, so a list index maps straight to a box type.
		/// </summary>
		private static XCPro_Defs.PXC_PageBox[] m_nBoxes;

		protected System.Web.UI.HtmlControls.HtmlForm frmPageInfo;
	    
		#region "WEB FORM"

		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!IsPostBack)
			{
				// Until a document is loaded, only the upload and return controls stay usable.
				EnableAll(false);

                ListItem[] items = {new ListItem("Media Box"), new ListItem("Crop Box"), new ListItem("Bleed Box"), 
								   new ListItem("Trim Box"), new ListItem("Art Box")};
				m_nBoxes = new XCPro_Defs.PXC_PageBox[]{XCPro_Defs.PXC_PageBox.PB_MediaBox, XCPro_Defs.PXC_PageBox.PB_CropBox, XCPro_Defs.PXC_PageBox.PB_BleedBox, 
										   XCPro_Defs.PXC_PageBox.PB_TrimBox, XCPro_Defs.PXC_PageBox.PB_ArtBox};

				cmbCoord.Items.AddRange(items);
				cmbCoord.SelectedIndex = 0;
			  
				txtTitle.ReadOnly = true;
				txtAuthor.ReadOnly = true;
				txtSubject.ReadOnly = true;
				txtKeywords.ReadOnly = true;
				txtCreator.ReadOnly = true;
				txtProducer.ReadOnly = true;
				txtRotateAngle.ReadOnly = true;

				txtLeft.ReadOnly = true;
				txtTop.ReadOnly = true;
				txtRight.ReadOnly = true;
				txtBottom.ReadOnly = true;

				m_PDF = 0;
			}
		}

		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			this.btnPageNum.Click += new System.EventHandler(this.btnPageNum_Click);
			this.cmbCoord.SelectedIndexChanged += new System.EventHandler(this.cmbCoord_SelectedIndexChanged);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Drops any open document first, then opens the upload in a fresh library instance; only
		/// after a successful read are the handle, name and page count stored, the controls enabled
		/// and page 1 shown.
		/// </summary>
		private void btnAdd_Click(object sender, System.EventArgs e)
		{
			if (m_PDF != 0) 
			{
				XCPro_Defs.PXCp_Delete(m_PDF); m_PDF = 0;
			}
			
			string strFileName = common.DownloadFileToDir(this, inpBrowse.ID, inpBrowse.PostedFile, lblStatus);

			if (strFileName != null)
			{
				if (inpBrowse.PostedFile.ContentLength > 0)
				{
					txtInputPDF.Text = inpBrowse.PostedFile.FileName;
				}
			  
				int fileSize = common.GetFileSize(strFileName);
				int pdf = 0;

				int status = XCPro_Defs.PXCp_Init(out pdf, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode);
				status = XCPro_Defs.PXCp_ReadDocumentW(pdf, strFileName, 0);
				// On a failed read the new instance is deleted at once; m_PDF was already cleared
				// above, so no handle is kept.
				if (!PXCp_Error.IS_DS_SUCCESSFUL(status))
				{
					XCPro_Defs.PXCp_Delete(pdf);
					common.DisplayRes(true, PXCp_Error.ShowDSErrorString(status), lblStatus);
					return;
				}

				int pagesCount = 0;
				status = XCPro_Defs.PXCp_GetPagesCount(pdf, out pagesCount);

				txtPagesCnt.Text = pagesCount.ToString();
				txtPageNum.Text = "1";
				EnableAll(true);
				m_PDF = pdf;
				m_FileName = strFileName;
				m_PagesCount = pagesCount;

				// Fills the fields for page 1 straight away by reusing the list's change handler.
				cmbCoord_SelectedIndexChanged(sender, e);	
			}
		}

		/// <summary>
		/// Only WebControls that are direct children of the form are changed; the four named ones
		/// are skipped so a file can still be uploaded or the page left.
		/// </summary>
		private void EnableAll(bool bEnable)
		{
			Control form = Page.FindControl("frmPageInfo");

			if (form != null)
			{
				string[] cntrls = {"lblBrowseFile", "inpBrowse", "btnReturn", "btnAdd"};
				foreach (Control cntrl in form.Controls)
				{
				  if (cntrl is WebControl)
				  {
					WebControl w = (WebControl)cntrl;
					bool bDisable = true;
					foreach (string cntrl_name in cntrls)
					{
						if (w.ID == cntrl_name) {bDisable = false; break;}
					}

					if (bDisable) w.Enabled = bEnable;
				  }
				}
			}
		}

		private void DisplayPageInfo()
		{
			XCPro_Defs.PXC_RectF boxRect;
			int wRotate = 0, status = 0;
			int page = 0;

			// Text that does not parse leaves page at 0, which the decrement turns into -1 and the
			// range check rejects. Example: "3" with 5 pages gives index 2, accepted; "6" gives 5,
			// rejected.
			int.TryParse(txtPageNum.Text, out page);
			page--;

			if (page < 0 || page >= m_PagesCount)
			{
				common.DisplayRes(true, "Page number should be from 1 to " + m_PagesCount.ToString() + " range", lblStatus);
				return;
			}

			XCPro_Defs.PXC_PageBox nBox = m_nBoxes[cmbCoord.SelectedIndex];
			status = XCPro_Defs.PXCp_PageGetBox(m_PDF, page, nBox, out boxRect);
			status = XCPro_Defs.PXCp_PageGetRotate(m_PDF, page, out wRotate);

			txtLeft.Text = boxRect.left.ToString();
			txtRight.Text = boxRect.right.ToString();
			txtTop.Text = boxRect.top.ToString();
			txtBottom.Text = boxRect.bottom.ToString();
			txtRotateAngle.Text = wRotate.ToString();

			txtTitle.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Title);
			txtAuthor.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Author);
			txtSubject.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Subject);
			txtKeywords.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Keywords);
			txtCreator.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Creator);
			txtProducer.Text = GetInfo(XCPro_Defs.PXC_StdInfoField.InfoField_Producer);
		}
		/// <summary>
		/// Asks twice: first with an empty string so the library reports the length in size, then
		/// with a string of that many spaces for it to fill. Example: a 12-character title gives
		/// size 12, a 12-space buffer, then the title; an empty field returns null.
		/// </summary>
		private string GetInfo(XCPro_Defs.PXC_StdInfoField field)
		{
			string str = "";
			int size = 0;

			//get size
			int status = XCPro_Defs.PXCp_GetDocumentInfoW(m_PDF, field, str, ref size);
			if (PXCp_Error.IS_DS_SUCCESSFUL(status) && size > 0)
			{
				str = new string(' ', size);
				status = XCPro_Defs.PXCp_GetDocumentInfoW(m_PDF, field, str, ref size); //now get text
				if (PXCp_Error.IS_DS_SUCCESSFUL(status) && size > 0)
					return str;
			}

			return null;
		}

		/// <summary>
		/// Frees the open document, if any, before going to the main page.
		/// </summary>
		private void btnReturn_Click(object sender, System.EventArgs e)
		{
			if (m_PDF != 0) 
			{
				XCPro_Defs.PXCp_Delete(m_PDF); m_PDF = 0;
			}
			common.GoToMainPage(this);
		}

		private void cmbCoord_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			DisplayPageInfo();
		}

		private void btnPageNum_Click(object sender, System.EventArgs e)
		{
			DisplayPageInfo();
		}
	
	}
}
