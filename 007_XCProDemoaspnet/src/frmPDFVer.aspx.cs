/*
 * Uploads a PDF, reads its PDF specification version and offers every other version in a dropdown.
 * OK sets the chosen version, writes the document to tmp/Result.pdf and reports the status on the
 * page. The handle, page count, file name and current version persist in ViewState between Add and
 * OK; a completed OK and Return release the handle and reset it to 0. Two static tables, built on
 * the first request, pair each version label with its enum value.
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
	/// Summary description for frmPDFVer.
	/// </summary>
	public class frmPDFVer : System.Web.UI.Page
	{
    #region ViewState
    
    /// <summary>
    /// Parallel tables in which m_sVers[i] labels m_iVers[i]. A version becomes an index by
    /// subtracting PDF_Ver10, so the enum values are treated as consecutive from PDF_Ver10.
    /// </summary>
    private static string[] m_sVers;
    private static int[] m_iVers;
    
    protected System.Web.UI.WebControls.Button btnAdd;
    protected System.Web.UI.WebControls.TextBox txtPagesCnt;
    protected System.Web.UI.WebControls.TextBox txtInputPDF;
    protected System.Web.UI.WebControls.TextBox txtCurVer;
    protected System.Web.UI.WebControls.DropDownList cmbNewVer;
    protected System.Web.UI.WebControls.Button btnOK;
    protected System.Web.UI.WebControls.Button btnReturn;
    protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;
		protected System.Web.UI.WebControls.Label lblStatus;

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

    /// <summary>
    /// Version read from the current document, stored in ViewState as the enum value.
    /// </summary>
    private XCPro_Defs.PXC_SpecVersion m_CurVer
    {
	    get
	    {
		    return (XCPro_Defs.PXC_SpecVersion)(this.ViewState["m_CurVer"]);
	    }
	    set
	    {
	      this.ViewState["m_CurVer"] = value;
	    }
    }

    #endregion
    
    private void Page_Load(object sender, System.EventArgs e)
    {
      if( !Page.IsPostBack )
      {
        string[] sVers = new string[] { "Ver. 1.0",
                 							  "Ver. 1.1",
                 							  "Ver. 1.2",
                 							  "Ver. 1.3",
                 							  "Ver. 1.4",
                 							  "Ver. 1.5",
                 							  "Ver. 1.6" };
        int[] iVers = { (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver10,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver11,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver12,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver13,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver14,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver15,
                        (int)XCPro_Defs.PXC_SpecVersion.PDF_Ver16 };
        m_sVers = sVers;
        m_iVers = iVers;
        m_PDF = 0;
      }
    }

    /// <summary>
    /// Lists every version except the current one and preselects index (current − PDF_Ver10),
    /// capped at the last item. Example: for 1.4 the list is 1.0, 1.1, 1.2, 1.3, 1.5, 1.6, and
    /// index 4 selects Ver. 1.5. For 1.6, min(6, 5) also selects Ver. 1.5.
    /// </summary>
    private void LoadComboVersions()
    {
      cmbNewVer.Items.Clear();
		  for( int i=0; i<m_iVers.Length; i++ )
			  if( (int)m_CurVer != m_iVers[i] )
				  cmbNewVer.Items.Add( m_sVers[i] );
      cmbNewVer.SelectedIndex  = Math.Min( ((int)m_CurVer) - (int)(XCPro_Defs.PXC_SpecVersion.PDF_Ver10),
        cmbNewVer.Items.Count - 1 );
    }

		/// <summary>
		/// Releases any open document, then saves and opens the upload and records its page count
		/// and version. It fills the dropdown and enables the controls; a read failure releases the
		/// new handle and leaves m_PDF at 0.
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
        m_PagesCount = nPagesCount;
        txtPagesCnt.Text = m_PagesCount.ToString();
        XCPro_Defs.PXC_SpecVersion ver;
        XCPro_Defs.PXCp_GetSpecVersion( nDoc, out ver );
        this.m_CurVer = ver;
        // Example: a 1.3 document gives index 3, so the box shows Ver. 1.3.
        this.txtCurVer.Text = m_sVers[ ((int)this.m_CurVer) - (int)(XCPro_Defs.PXC_SpecVersion.PDF_Ver10) ];
				cmbNewVer.Enabled = true;
        // The server path replaces the client file name set above.
        txtInputPDF.Text = strFileName;
				m_PDF = nDoc;
				m_FileName = strFileName;
        LoadComboVersions();
        EnableAll( true );
			}
		}

    private void EnableAll( bool bEnable )
    {
			lblStatus.Enabled = bEnable;
			txtPagesCnt.Enabled = bEnable;
      txtInputPDF.Enabled = bEnable;
      txtCurVer.Enabled = bEnable;
      cmbNewVer.Enabled = bEnable;
      btnOK.Enabled = bEnable;
    }

		/// <summary>
		/// Maps the selected label back to its table index by text. No match shows an error and
		/// leaves the document open.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
      int nRes;
      string strVer = cmbNewVer.SelectedItem.ToString();
      int nNewVer = -1;
      for( int i=0; i<m_sVers.Length; i++ )
        if( m_sVers[i] == strVer )
        {
          nNewVer = i;
          break;
        }
      if( nNewVer == -1 )
      {
        lblStatus.Text = "Unknown error";
        return;
      }
      // The version is set on the open document before it is written.
      nRes = XCPro_Defs.PXCp_SetSpecVersion( m_PDF, (XCPro_Defs.PXC_SpecVersion)m_iVers[nNewVer] );
      // generate result
      string strResult = MapPath( Request.ApplicationPath + 
				"/tmp/Result.pdf" );
      nRes = XCPro_Defs.PXCp_WriteDocumentW( m_PDF, strResult, 
        XCPro_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0 );
      // The handle is released on both outcomes, so another conversion needs the file added again.
      XCPro_Defs.PXCp_Delete( m_PDF );
      m_PDF = 0;
      if( PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        common.DisplayRes( false, "Succeed", lblStatus );
      else
        common.DisplayRes( true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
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
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
			this.Load += new System.EventHandler(this.Page_Load);
    }
	}
}
