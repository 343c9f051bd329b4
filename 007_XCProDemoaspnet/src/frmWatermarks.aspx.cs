/*
 * A Web Forms page that takes an uploaded PDF, opens it with the XCPro library, adds one text or
 * image watermark built from the form, writes the result to tmp/Result.pdf under the application
 * root and redirects the browser to it. The open document handle, its page count and the server
 * path of an uploaded watermark image are kept in view state so they survive postbacks.
 * btnAdd_Click has to run first: it sets the handle that btnOK_Click uses and then deletes. The
 * angle buttons step the angle box by 90 degrees, the type list swaps the text and image panels,
 * and btnWaterImageAdd_Click uploads the image and fills default page and size values.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.SessionState;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Runtime.InteropServices;

namespace XCProDemo_aspnet
{
	public class frmWatermarks : Page
	{

		/// <summary>
		/// Handle of the open XCPro document, 0 when none is open. It is read by an unboxing cast
		/// from view state, so it must have been set at least once; Page_Load sets it to 0 on the
		/// first request for that reason.
		/// </summary>
		private int m_PDF
		{
			get { return (int)ViewState["m_PDF"];}
			set { ViewState["m_PDF"] = value;}
		}
		/// <summary>
		/// Page count read when the PDF was loaded; btnOK_Click uses it as the upper bound for the
		/// image page number.
		/// </summary>
		private int m_PagesCount
		{
			get { return (int)ViewState["m_PagesCount"];}
			set { ViewState["m_PagesCount"] = value;}
		}
		/// <summary>
		/// Server-side path of the uploaded watermark image, empty until btnWaterImageAdd_Click
		/// stores a non-empty upload.
		/// </summary>
		private string m_FileName
		{
			get { return (string)ViewState["m_FileName"];}
			set { ViewState["m_FileName"] = value;}
		}

		protected System.Web.UI.WebControls.TextBox txtInput;
		protected System.Web.UI.WebControls.Button btnAdd;
		protected System.Web.UI.WebControls.TextBox txtInputPDF;
		protected System.Web.UI.WebControls.RadioButtonList rdoWaterType;
		protected System.Web.UI.WebControls.TextBox txtAngle;
		protected System.Web.UI.WebControls.Button btnAngleUp;
		protected System.Web.UI.WebControls.Button btnAngleDown;
		protected System.Web.UI.WebControls.Label lblAngle;
		protected System.Web.UI.WebControls.TextBox txtWaterText;
		protected System.Web.UI.WebControls.ListBox lstFonts;
		protected System.Web.UI.WebControls.ListBox lstTextMode;
		protected System.Web.UI.WebControls.TextBox txtFontSize;
		protected System.Web.UI.WebControls.TextBox txtLineWidth;
		protected System.Web.UI.WebControls.Label lblFontColor;
		protected System.Web.UI.WebControls.TextBox txtFontColor;
		protected System.Web.UI.WebControls.Button btnColor;
		protected System.Web.UI.WebControls.CheckBox chkTransparency;
		protected System.Web.UI.WebControls.RadioButtonList rdoWaterPlace;
		protected System.Web.UI.WebControls.RadioButtonList rdoWaterOrder;
		protected System.Web.UI.WebControls.Label lblStatus;
		protected System.Web.UI.WebControls.TextBox txtPagesCnt;
		protected System.Web.UI.WebControls.RadioButtonList rdoPlace;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;
		protected System.Web.UI.HtmlControls.HtmlGenericControl divWaterTextOptions;
		protected System.Web.UI.HtmlControls.HtmlGenericControl divImageTextOptions;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpWaterImage;
		protected System.Web.UI.WebControls.Panel pnlWaterText;
		protected System.Web.UI.WebControls.Panel pnlWaterImage;
		protected System.Web.UI.WebControls.Button btnWaterImageAdd;
		protected System.Web.UI.WebControls.TextBox txtWaterImageFile;
		/// <summary>
		/// These static arrays are shared by every page instance and are refilled on each first,
		/// non-postback load. m_ModeNames and m_TRModes are parallel, so item i of lstTextMode maps
		/// to m_TRModes[i].
		/// </summary>
		private static string[] m_FontNames;
		private static string[] m_ModeNames;
		private static XCPro_Defs.PXC_TextRenderingMode[] m_TRModes;

		protected System.Web.UI.WebControls.TextBox txtImagePagesCount;
		protected System.Web.UI.WebControls.TextBox txtImagePageNumber;
		protected System.Web.UI.WebControls.TextBox txtImageWidth;
		protected System.Web.UI.WebControls.TextBox txtImageHeight;
		protected System.Web.UI.WebControls.CheckBox chkImageKeepAspect;
		protected System.Web.UI.WebControls.Button btnReturn;
		protected System.Web.UI.WebControls.Button btnOK;
		protected System.Web.UI.HtmlControls.HtmlGenericControl divWaterImageOptions;
		
	    
		#region "WEB FORM"

		/// <summary>
		/// Adds the names to the two list boxes in array order, so a list's SelectedIndex can index
		/// the arrays directly. It then sets defaults of size 20, line width 2 and the first item
		/// selected. It runs only on the first load; the list items then persist through view
		/// state.
		/// </summary>
		private void InitFontAndModeLists()
		{
			// Font lists
			m_FontNames = new string[]{"COURIER","COURIER_BOLD","COURIER_OBLIQUE","COURIER_BOLDOBLIQUE","HELVETICA","HELVETICA_BOLD","HELVETICA_OBLIQUE","HELVETICA_BOLDOBLIQUE",
										  "TIMES_ROMAN","TIMES_BOLD","TIMES_ITALIC","TIMES_BOLDITALIC","SYMBOL","ZAPFDINGBATS"
									  };
			// Keep these two arrays in the same order and length, because btnOK_Click looks up the
			// rendering mode by the index of the chosen name.
			m_ModeNames = new string[]{"FILL", "STROKE", "FILLSTROKE", "NONE"};
			m_TRModes = new XCPro_Defs.PXC_TextRenderingMode[]{XCPro_Defs.PXC_TextRenderingMode.TextRenderingMode_Fill, XCPro_Defs.PXC_TextRenderingMode.TextRenderingMode_Stroke, 
													   XCPro_Defs.PXC_TextRenderingMode.TextRenderingMode_FillStroke, XCPro_Defs.PXC_TextRenderingMode.TextRenderingMode_None};

			int i = 0;
			for(i=0; i<m_FontNames.Length; i++)
			{
				lstFonts.Items.Add(m_FontNames[i]);
			}
			for(i=0; i<m_ModeNames.Length; i++)
			{
				lstTextMode.Items.Add(m_ModeNames[i]);
			}
				
			txtFontSize.Text = "20";
			txtLineWidth.Text = "2";
			lstFonts.SelectedIndex = 0;
			lstTextMode.SelectedIndex = 0;
		}

		/// <summary>
		/// Only the first request resets the state and disables the options until a PDF is loaded.
		/// Postbacks skip this block, so the handle stored by btnAdd_Click is kept.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!this.Page.IsPostBack)
			{
				m_PDF = 0;
				m_FileName = "";
				m_PagesCount = 0;
				InitFontAndModeLists();

				EnableAll(false);
				pnlWaterImage.Visible = false;
			}
		}

		/// <summary>
		/// Wires the handlers, Page_Load among them, before the base class raises Init, so they are
		/// attached before any of these events fire.
		/// </summary>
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
			this.btnWaterImageAdd.Click += new System.EventHandler(this.btnWaterImageAdd_Click);
			this.rdoWaterType.SelectedIndexChanged += new System.EventHandler(this.rdoWaterType_SelectedIndexChanged);
			this.btnAngleUp.Click += new System.EventHandler(this.btnAngleUp_Click);
			this.btnAngleDown.Click += new System.EventHandler(this.btnAngleDown_Click);
			this.Load += new System.EventHandler(this.Page_Load);
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
		}
		#endregion

		/// <summary>
		/// Releases any earlier document and saves the posted file on the server. If the save
		/// returns null, no document is opened. Otherwise it creates a library instance and reads
		/// the file. On a failed read the instance is deleted and the error is shown. On success
		/// the page count is shown, the angle is reset to 90, the handle is kept and the options
		/// are enabled.
		/// </summary>
		private void btnAdd_Click(object sender, System.EventArgs e)
		{
			// The earlier instance is deleted and zeroed first, so a second upload does not leave
			// the first one open and no later handler reuses its handle.
			if (m_PDF != 0) 
			{
				XCPro_Defs.PXCp_Delete(m_PDF); m_PDF = 0;
			}

			string strFileName = common.DownloadFileToDir(this, inpBrowse.ID, inpBrowse.PostedFile, lblStatus);

			if (strFileName != null)
			{
				// The box shows the name the client sent, and only for an upload with content;
				// strFileName is the server-side path that is actually read.
				if (inpBrowse.PostedFile.ContentLength > 0)
				{
					txtInputPDF.Text = inpBrowse.PostedFile.FileName;
				}

				int pdf = 0;
				int pagesCount = 0;
				// Only the read's status is checked below; the status from Init is replaced by it.
				int status = XCPro_Defs.PXCp_Init(out pdf, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode);
				status = XCPro_Defs.PXCp_ReadDocumentW(pdf, strFileName, 0);
				if (!PXCp_Error.IS_DS_SUCCESSFUL(status))
				{
					XCPro_Defs.PXCp_Delete(pdf);
					common.DisplayRes(true, PXCp_Error.ShowDSErrorString(status), lblStatus);
					return;
				}
				status = XCPro_Defs.PXCp_GetPagesCount(pdf, out pagesCount);
				m_PagesCount = pagesCount;
				txtPagesCnt.Text = m_PagesCount.ToString();
				txtAngle.Text = "90";

				// The handle is stored only after a successful read, so m_PDF never holds an
				// instance whose read failed.
				m_PDF = pdf;
				EnableAll(true);
			}
		}

		/// <summary>
		/// Adds 90 and wraps once: 270 becomes 360, then 0. A typed 400 gives 490, then 130. Text
		/// that is not a number makes Convert.ToInt32 throw.
		/// </summary>
		private void btnAngleUp_Click(object sender, System.EventArgs e)
		{
			int angle = Convert.ToInt32(txtAngle.Text);
			angle += 90;
			if (angle >= 360) angle -= 360;

			txtAngle.Text = angle.ToString();
		}

		/// <summary>
		/// Subtracts 90 and wraps once: 0 gives -90, then 270. A typed -200 gives -290, then 70.
		/// </summary>
		private void btnAngleDown_Click(object sender, System.EventArgs e)
		{
			int angle = Convert.ToInt32(txtAngle.Text);
			angle -= 90;
			if (angle < 0) angle = 360 + angle;
	
			txtAngle.Text = angle.ToString();
		}

		/// <summary>
		/// An item whose value is "Text" shows the text panel; any other value shows the image
		/// panel.
		/// </summary>
		private void rdoWaterType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (rdoWaterType.SelectedItem.Value == "Text")
			{
				pnlWaterText.Visible = true;
				pnlWaterImage.Visible = false;
			}
			else
			{
				pnlWaterText.Visible = false;
				pnlWaterImage.Visible = true;
			}
		}

		/// <summary>
		/// Toggles the option inputs. btnOK, btnReturn and the image panel's boxes are not in this
		/// list, so they stay enabled whatever bEnable is.
		/// </summary>
		private void EnableAll(bool bEnable)
		{
			txtPagesCnt.Enabled = bEnable;
			rdoWaterType.Enabled = bEnable;
			txtAngle.Enabled = bEnable;
			  btnAngleDown.Enabled = bEnable;
			  btnAngleUp.Enabled = bEnable;
			  txtWaterText.Enabled = bEnable;
			  lstFonts.Enabled = bEnable;
			  lstTextMode.Enabled = bEnable;
			  txtFontSize.Enabled = bEnable;
			  txtLineWidth.Enabled = bEnable;
			  txtFontColor.Enabled = bEnable;
			  chkTransparency.Enabled = bEnable;
			  rdoWaterPlace.Enabled = bEnable;
			  rdoWaterOrder.Enabled = bEnable;
			  lblStatus.Enabled = bEnable;
		}

		/// <summary>
		/// Runs only when a PDF name is shown. It fills a PXC_Watermark from the form, adds it to
		/// m_PDF and, if that worked, writes tmp/Result.pdf. It deletes the handle whether or not
		/// those two calls succeed, then redirects to the result. A conversion or index exception
		/// raised before that point is caught and its message shown in lblStatus.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			if (txtInputPDF.Text != "")
			{
				try
				{
					int status = 0;

					XCPro_Defs.PXC_Watermark waterInfo = new XCPro_Defs.PXC_Watermark();
					// 127 is about half of the fully opaque 255.
					if (chkTransparency.Checked)
						waterInfo.m_Opacity = 127;
					else
						waterInfo.m_Opacity = 255;

					waterInfo.m_Size = Marshal.SizeOf(waterInfo);
					int angle = Convert.ToInt32(txtAngle.Text);
					// Values above 360 are clamped, so 450 gives 360. Negative values pass through
					// unchanged.
					if (angle > 360) waterInfo.m_Angle = 360; else waterInfo.m_Angle = angle;

					// The comparison uses the shown item text. Any selection other than "All" or
					// "Even" gives odd pages.
					if (rdoWaterPlace.SelectedItem.Text == "All")
						waterInfo.m_PlaceType = XCPro_Defs.PXC_WaterPlaceType.PlaceType_AllPages;
					else if (rdoWaterPlace.SelectedItem.Text == "Even")
						waterInfo.m_PlaceType = XCPro_Defs.PXC_WaterPlaceType.PlaceType_EvenPages;
					else
						waterInfo.m_PlaceType = XCPro_Defs.PXC_WaterPlaceType.PlaceType_OddPages;

					// Any selection other than "Foreground" gives background placement.
					if (rdoWaterOrder.SelectedItem.Text == "Foreground")
						waterInfo.m_PlaceOrder = XCPro_Defs.PXC_WaterPlaceOrder.PlaceOrder_Foreground;
					else
						waterInfo.m_PlaceOrder = XCPro_Defs.PXC_WaterPlaceOrder.PlaceOrder_Background;

					string strWatermark = "";

					int fontIndex = lstFonts.SelectedIndex;
					int modeIndex = lstTextMode.SelectedIndex;
					string strFontColor = txtFontColor.Text;
					// An empty color box makes strFontColor[0] throw IndexOutOfRangeException,
					// which the catch below shows. A leading '#' is removed so that "#FF8000"
					// parses as hex.
					if (strFontColor[0] == '#')
						strFontColor = strFontColor.Remove(0, 1);

					if (rdoWaterType.SelectedItem.Text == "Text")
					{
						waterInfo.m_Type = XCPro_Defs.PXC_WaterType.WaterType_Text;
						strWatermark = txtWaterText.Text;
						waterInfo.m_FontName = new short[64];
						common.StringToShortArr(m_FontNames[fontIndex], waterInfo.m_FontName);
						int fontSize = Convert.ToInt32(txtFontSize.Text);
						waterInfo.m_FontSize = fontSize;
						waterInfo.m_Mode = m_TRModes[modeIndex];
						int lineWidth = Convert.ToInt32(txtLineWidth.Text);
						waterInfo.m_LineWidth = lineWidth;
						waterInfo.m_FColor = Convert.ToInt32(strFontColor, 16);

						// FColor was filled with default R,G,B order, remap B and R components 
						int nFColor = waterInfo.m_FColor;
						Color wc = Color.FromArgb(nFColor);
   						// For example, "FF8000" parses to 0xFF8000. Color.FromArgb gives R=0xFF,
   						// G=0x80 and B=0x00, which this line rebuilds as 0x0080FF, with red in the
   						// low byte.
   						waterInfo.m_FColor = wc.B << 16 | wc.G << 8 | wc.R;
					}
					else
					{
						waterInfo.m_Type = XCPro_Defs.PXC_WaterType.WaterType_Image;
						waterInfo.m_FileName = new short[260];
						common.StringToShortArr(m_FileName, waterInfo.m_FileName);
						// The page number is capped at the document's page count. For example, 5
						// on a 3-page PDF becomes 3. There is no lower bound.
						int nPgNum = Convert.ToInt32(txtImagePageNumber.Text);
						if (nPgNum > m_PagesCount)
							nPgNum = m_PagesCount;
						// This overwrites the All/Even/Odd choice made above with the page number
						// minus one, cast to the enum. For example, page 3 gives 2 and page 0
						// gives -1.
						waterInfo.m_PlaceType = (XCPro_Defs.PXC_WaterPlaceType)(nPgNum - 1);
						waterInfo.m_ImagePageNumber = 0;
						int nWidth = Convert.ToInt32(txtImageWidth.Text);
						int nHeight = Convert.ToInt32(txtImageHeight.Text);
						waterInfo.m_Width = nWidth;
						waterInfo.m_Height = nHeight;
						waterInfo.m_TransColor = -1;
						if (chkImageKeepAspect.Checked)
							waterInfo.m_bKeepAspect = 1;
						else
							waterInfo.m_bKeepAspect = 0;
					}

					// The text buffer is always filled. For an image watermark strWatermark is
					// still "", so an empty text is passed.
					waterInfo.m_Text = new short[256];
					common.StringToShortArr(strWatermark, waterInfo.m_Text);
					status = XCPro_Defs.PXCp_AddWatermark(m_PDF, ref waterInfo);

					// Every request writes the same fixed file under tmp in the application root.
					string strResult = this.MapPath(Request.ApplicationPath+"/tmp/Result.pdf");
					// The write runs only if the add succeeded, so status holds the first failing
					// step's code.
					if (PXCp_Error.IS_DS_SUCCESSFUL(status))
						status = XCPro_Defs.PXCp_WriteDocumentW(m_PDF, strResult, XCPro_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0);

					// After this m_PDF is 0 until btnAdd_Click loads a document again.
					XCPro_Defs.PXCp_Delete(m_PDF);
					m_PDF = 0;
					if (!PXCp_Error.IS_DS_SUCCESSFUL(status))
					{
						common.DisplayRes(true, PXCp_Error.ShowDSErrorString(status), lblStatus);
						return;
					}

					string strReturn = this.Request.Url.AbsoluteUri.Replace("frmWatermarks.aspx", "tmp/Result.pdf");
					// Redirect ends the request by raising ThreadAbortException. The catch below
					// sees it, and the runtime rethrows it at the end of the catch, so the
					// redirect still goes out.
					Response.Redirect(strReturn);
				}
				catch(System.Exception ex)
				{
					lblStatus.Text = ex.Message;
				}
			}
		}

		/// <summary>
		/// Deletes any open instance before leaving, so navigating away does not keep it alive.
		/// </summary>
		private void btnReturn_Click(object sender, System.EventArgs e)
		{
			if (m_PDF != 0) 
			{
				XCPro_Defs.PXCp_Delete(m_PDF); m_PDF = 0;
			}
			common.GoToMainPage(this);
		}

		/// <summary>
		/// Saves the posted image through the same helper with two extra arguments. Only a
		/// non-empty upload stores the server path and fills the defaults: the page count copied
		/// from the PDF, page 1, and 400 by 300.
		/// </summary>
		private void btnWaterImageAdd_Click(object sender, System.EventArgs e)
		{
			string strFileName = common.DownloadFileToDir(this, inpWaterImage.ID, inpWaterImage.PostedFile, lblStatus, "", false);

			if (strFileName != null)
			{
				if (inpWaterImage.PostedFile.ContentLength > 0)
				{
					txtWaterImageFile.Text = inpWaterImage.PostedFile.FileName;
					m_FileName = strFileName;
					txtImagePagesCount.Text = txtPagesCnt.Text;
					txtImagePageNumber.Text = "1";
					txtImageWidth.Text = "400";
					txtImageHeight.Text = "300";
				}
			}
		}
	}
}
