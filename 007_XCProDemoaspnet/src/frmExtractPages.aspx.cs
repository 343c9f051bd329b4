/*
 * Uploads a PDF, opens it and shows its page count. On Process it copies the chosen 1-based page
 * range into a new document, writes that to the result file and redirects the browser to
 * tmp/Result.pdf. The source handle, page count and file name persist in ViewState between Add and
 * Process, and Process and Return release the handle and reset it to 0.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace XCProDemo_aspnet
{
	/// <summary>
	/// Summary description for frmExtractPages.
	/// </summary>
	public class frmExtractPages : System.Web.UI.Page
	{
    #region ViewState

	  protected System.Web.UI.WebControls.Button btnAdd;
    protected System.Web.UI.WebControls.TextBox txtPagesCnt;
		protected System.Web.UI.WebControls.TextBox txtInputPDF;
		protected System.Web.UI.WebControls.TextBox txtFrom;
    protected System.Web.UI.WebControls.TextBox txtTo;
		protected System.Web.UI.WebControls.Label lblStatus;
    protected System.Web.UI.WebControls.Button btnProcess;
    protected System.Web.UI.WebControls.Button btnReturn;
    protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;

    /// <summary>
    /// Open document handle in ViewState; 0 means none is open. Page_Load stores 0 on the first
    /// request, so the unboxing getter has a value.
    /// </summary>
    private int m_PDF
    {
	    get
	    {
		    return (int)(this.ViewState["m_PDF"]);
	    }
	    set
	    {
	      this.ViewState["m_PDF"] = value;
	    }
    }
    
		private int m_PagesCount
		{
			get
			{
				return (int)(this.ViewState["m_PagesCount"]);
			}
			set
			{
				this.ViewState["m_PagesCount"] = value;
			}
		}

		private string m_FileName
		{
			get
			{
				return ((string)(this.ViewState["m_FileName"]));
			}
			set
			{
				this.ViewState["m_FileName"] = value;
			}
		}

    #endregion

    /// <summary>
    /// Toggles the range inputs and Process together; btnAdd stays usable.
    /// </summary>
    private void EnableAll( bool bEnable )
    {
      txtInputPDF.Enabled = bEnable;
      txtPagesCnt.Enabled = bEnable;
      txtFrom.Enabled = bEnable;
      txtTo.Enabled = bEnable;
			lblStatus.Enabled = bEnable;
      btnProcess.Enabled = bEnable;
    }

    private void Page_Load(object sender, System.EventArgs e)
    {
      if( !Page.IsPostBack )
      {
        EnableAll( false );
        m_PDF = 0;
      }
    }

		protected override void OnInit(EventArgs e)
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
			this.Load += new System.EventHandler(this.Page_Load);
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			this.btnProcess.Click += new System.EventHandler(this.btnProcess_Click);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);

		}

		private void btnReturn_Click(object sender, System.EventArgs e)
		{
      if( m_PDF != 0 )
      {
        XCPro_Defs.PXCp_Delete( m_PDF );
        m_PDF = 0;
      }
      common.GoToMainPage(this);
		}

		/// <summary>
		/// Creates an empty document and copies the range into it. The copy's status decides
		/// whether the write happens.
		/// </summary>
		private void btnProcess_Click(object sender, System.EventArgs e)
		{
      string strResult = common.GetResultPDFName( Request );
      int nNewDoc;
      int nRes = XCPro_Defs.PXCp_Init( out nNewDoc,
        XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode );
      XCPro_Defs.PXCp_CopyPageRange[] pRange = new XCPro_Defs.PXCp_CopyPageRange[1];
      // Convert.ToInt32 throws FormatException on non-numeric text. The 1-based fields become
      // 0-based: From 2, To 5 copies pages 1 to 4.
      pRange[0].StartPage = (Convert.ToInt32( txtFrom.Text )-1);
      pRange[0].EndPage = (Convert.ToInt32( txtTo.Text )-1);
      pRange[0].InsertBefore = -1;
      // Copy the page range into the new document
      // (maintaining the order)
      nRes = XCPro_Defs.PXCp_InsertPagesTo( m_PDF, nNewDoc, pRange, 1, 0 );
      // Write extracted data to disk
      if( PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        nRes = XCPro_Defs.PXCp_WriteDocumentW( nNewDoc, strResult, 
          XCPro_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0 );
      // The new document is released whether or not the write succeeded.
      XCPro_Defs.PXCp_Delete( nNewDoc );
      // Redirect client to result
      strResult = Request.Url.AbsoluteUri.Replace(
        "frmExtractPages.aspx", "tmp/Result.pdf");
      // The source is released on both the success and error paths, so another run needs the file
      // added again.
      XCPro_Defs.PXCp_Delete( m_PDF );
      m_PDF = 0;
      if( !PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
      {
        common.DisplayRes( true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
        return;
      }
			Response.Redirect(strResult);
		}

		/// <summary>
		/// Releases any open document, saves and opens the upload, and sets the range to the whole
		/// document, e.g. From 1, To 12 for a 12-page file. A read failure releases the new handle
		/// and leaves m_PDF at 0.
		/// </summary>
		private void btnAdd_Click(object sender, System.EventArgs e)
		{
      if( m_PDF != 0 )
      {
        XCPro_Defs.PXCp_Delete( m_PDF );
        m_PDF = 0;
      }
			string strFileName = common.DownloadFileToDir(
				this, inpBrowse.ID, inpBrowse.PostedFile, lblStatus);
			if(strFileName != null)
			{
				if( inpBrowse.PostedFile.ContentLength > 0 )
				{
					txtInputPDF.Text = inpBrowse.PostedFile.FileName;
				}
        int nDoc;
        int nPagesCount;
        int nRes = XCPro_Defs.PXCp_Init( out nDoc, 
          XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode );
        nRes = XCPro_Defs.PXCp_ReadDocumentW( nDoc, strFileName, 0 );
        if( !PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        {
          XCPro_Defs.PXCp_Delete( nDoc );
          common.DisplayRes( true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
          return;
        }
        nRes = XCPro_Defs.PXCp_GetPagesCount( nDoc, out nPagesCount );
        txtPagesCnt.Text = nPagesCount.ToString();
        txtFrom.Text = "1";
        txtTo.Text = nPagesCount.ToString();
				m_FileName = strFileName;
        m_PDF = nDoc;
        m_PagesCount = nPagesCount;
        EnableAll( true );
			}
		}
	}
}
