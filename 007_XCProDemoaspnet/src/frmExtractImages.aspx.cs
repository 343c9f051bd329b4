/*
 * Uploads a PDF, opens it through XCPro_Defs and, on Process, saves the images on a chosen page
 * range into the application's tmp folder in the selected format. It then writes tmp/result.htm
 * with links to them and redirects the browser there. The document handle, page count and file
 * name live in ViewState, so they survive the postbacks between Add and Process. Add must run
 * first, since it sets the handle and enables the controls; a completed Process run and Return
 * release the handle and reset it to 0.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;

namespace XCProDemo_aspnet
{
  /// <summary>
  /// Summary description for frmExtractImages.
  /// </summary>
  public class frmExtractImages : System.Web.UI.Page
  {
    #region ViewState
    
		/// <summary>
		/// Length of the four parallel format tables; entry i of each describes the same format as
		/// item i of cmbFmt, so SelectedIndex indexes all of them. They are static, shared by every
		/// instance of the page, and built only on the first request.
		/// </summary>
		private const int fmt_cnt = 14;
    private static ListItem[] m_liSaveFmt;
    private static string[] m_strSaveFmtExt;
    private static int[] m_nSaveFmt;
    private static int[] m_nSaveFmtBpp;

    protected System.Web.UI.WebControls.Button btnAdd;
    protected System.Web.UI.WebControls.TextBox txtPagesCnt;
		protected System.Web.UI.WebControls.TextBox txtInputPDF;
    protected System.Web.UI.WebControls.TextBox txtFrom;
    protected System.Web.UI.WebControls.TextBox txtTo;
		protected System.Web.UI.WebControls.TextBox txtImgPref;
    protected System.Web.UI.WebControls.DropDownList cmbFmt;
    protected System.Web.UI.WebControls.CheckBox chkMulty;
		protected System.Web.UI.WebControls.Label lblStatus;
    protected System.Web.UI.WebControls.Button btnProcess;
    protected System.Web.UI.WebControls.Button btnReturn;
    protected System.Web.UI.HtmlControls.HtmlInputFile inpBrowse;

    /// <summary>
    /// Open document handle kept in ViewState; 0 means none is open. The getter unboxes directly,
    /// so it relies on Page_Load having stored 0 on the first request.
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
    /// On the first request only, this sets the default prefix and disables the inputs until a PDF
    /// is added. It also builds the format tables and fills the dropdown.
    /// </summary>
    private void Page_Load(object sender, System.EventArgs e)
    {
      if(!IsPostBack)
      {
        this.txtImgPref.Text = "IMG"; // Default
        EnableAll( false );
        m_liSaveFmt = new ListItem[fmt_cnt]; 
        m_strSaveFmtExt = new string[fmt_cnt]; 
        m_nSaveFmt = new int[fmt_cnt]; 
        m_nSaveFmtBpp = new int[fmt_cnt]; 
        m_liSaveFmt[00] = new ListItem( "BMP (Windows Bitmap Files)");
        m_liSaveFmt[01] = new ListItem( "PNG (Portable Network Graphic)" );
        m_liSaveFmt[02] = new ListItem( "GIF (Compuserve GIF)" );
        m_liSaveFmt[03] = new ListItem( "PGM (Portable Graymap)" );
        m_liSaveFmt[04] = new ListItem( "PBM (Portable Bitmap)" );
        m_liSaveFmt[05] = new ListItem( "PPM (Portable Pixelmap)" );
	m_liSaveFmt[ 6] = new ListItem("JP2K (Jpeg 2000)");
	m_liSaveFmt[07] = new ListItem("JPEG (Jpeg)");
	m_liSaveFmt[08] = new ListItem("JNG (Jpeg Network Graphic)");
	m_liSaveFmt[ 9] = new ListItem("TGA (Truevision Targa)");
	m_liSaveFmt[10] = new ListItem("TIFF (TIFF Files)");
	m_liSaveFmt[11] = new ListItem("WBMP (Wireless mono bitmap)");
	m_liSaveFmt[12] = new ListItem("PCX (PC Paintbrush File Format)");
	m_liSaveFmt[13] = new ListItem("DCX (Multipage PCX)");

	m_strSaveFmtExt[00] = ".bmp";
	m_strSaveFmtExt[01] = ".png";
	m_strSaveFmtExt[02] = ".gif";
	m_strSaveFmtExt[03] = ".pgm";
	m_strSaveFmtExt[04] = ".pbm";
	m_strSaveFmtExt[05] = ".ppm";
	m_strSaveFmtExt[06] = ".j2k";
	m_strSaveFmtExt[07] = ".jpg";
	m_strSaveFmtExt[08] = ".jng";
	m_strSaveFmtExt[09] = ".tga";
	m_strSaveFmtExt[10] = ".tif";
	m_strSaveFmtExt[11] = ".wbm";
	m_strSaveFmtExt[12] = ".pcx";
	m_strSaveFmtExt[13] = ".dcx";

	// Codes passed unchanged to the library as fmtID; the next table supplies the matching
	// imgType.
	m_nSaveFmt[00] = 1112363040;
	m_nSaveFmt[01] = 1347307296;
	m_nSaveFmt[02] = 1195984416;
	m_nSaveFmt[03] = 1346850080;
	m_nSaveFmt[04] = 1346522400;
	m_nSaveFmt[05] = 1347439904;
	m_nSaveFmt[06] = 1246769739;
	m_nSaveFmt[07] = 1246774599;
	m_nSaveFmt[08] = 1246644000;
	m_nSaveFmt[09] = 1413955872;
	m_nSaveFmt[10] = 1414088262;
	m_nSaveFmt[11] = 1463962960;
	m_nSaveFmt[12] = 1346590752;
	m_nSaveFmt[13] = 1145264160;

	m_nSaveFmtBpp[00] = 14;
	m_nSaveFmtBpp[01] = 13;
	m_nSaveFmtBpp[02] = 9;
	m_nSaveFmtBpp[03] = 17;
	m_nSaveFmtBpp[04] = 1;
	m_nSaveFmtBpp[05] = 13;
	m_nSaveFmtBpp[ 6] = 13;
	m_nSaveFmtBpp[07] = 13;
	m_nSaveFmtBpp[08] = 13;
	m_nSaveFmtBpp[09] = 14;
	m_nSaveFmtBpp[10] = 9;
	m_nSaveFmtBpp[11] = 1;
	m_nSaveFmtBpp[12] = 13;
	m_nSaveFmtBpp[13] = 13;
       
        this.cmbFmt.Items.AddRange(m_liSaveFmt);
       	this.cmbFmt.SelectedIndex = 0;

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
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			this.cmbFmt.SelectedIndexChanged += new System.EventHandler(this.cmbFmt_SelectedIndexChanged);
			this.btnProcess.Click += new System.EventHandler(this.btnProcess_Click);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}

    /// <summary>
    /// Toggles the inputs and Process together; btnAdd is untouched, so uploading stays possible.
    /// chkMulty is enabled here for every format and narrowed afterwards by
    /// cmbFmt_SelectedIndexChanged.
    /// </summary>
    private void EnableAll( bool bEnable )
    {
      txtInputPDF.Enabled = bEnable;
      txtFrom.Enabled = bEnable;
      txtTo.Enabled = bEnable;
      txtImgPref.Enabled = bEnable;
      cmbFmt.Enabled = bEnable;
      chkMulty.Enabled = bEnable;
      btnProcess.Enabled = bEnable;
    }

		/// <summary>
		/// Replaces any open document with the uploaded one and shows a default range covering the
		/// whole file. A null path from common.DownloadFileToDir ends the handler with nothing
		/// opened.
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
			if( strFileName != null )
			{
				if( inpBrowse.PostedFile.ContentLength > 0 )
				{
					txtInputPDF.Text = inpBrowse.PostedFile.FileName;
				}
				int nSize = common.GetFileSize( strFileName );
				int nDoc;
        int nRes;
        nRes = XCPro_Defs.PXCp_Init( out nDoc, 
          XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode );
        nRes = XCPro_Defs.PXCp_ReadDocumentW( nDoc,  strFileName, 0 );
        // On a read failure the new handle is released, and m_PDF stays 0 from the step above.
        if( !PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        {
          XCPro_Defs.PXCp_Delete( nDoc );
          common.DisplayRes( true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
          return;
        }
				int nPagesCount;
        nRes = XCPro_Defs.PXCp_GetPagesCount( nDoc, out nPagesCount );
        // Example: a 5-page file shows From 1 and To 5; btnProcess_Click turns these 1-based
        // numbers into pages 0 to 4.
        txtPagesCnt.Text = nPagesCount.ToString();
        txtFrom.Text = "1";
        txtTo.Text = nPagesCount.ToString();
				m_FileName = strFileName;
				m_PDF = nDoc;
				m_PagesCount = nPagesCount;
        EnableAll( true );
        // Re-evaluates chkMulty for the current format, since EnableAll(true) just enabled it for
        // every format.
        cmbFmt_SelectedIndexChanged( sender, e );
			}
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
		/// In single-file mode each image gets its own numbered file. In multi-page mode every
		/// image is appended to one file and only one link is listed.
		/// </summary>
		private void btnProcess_Click(object sender, System.EventArgs e)
		{
			int nRes;
			// Get parameters for extract
			int nFirstPage, nLastPage;
			// Both fields must parse as integers; otherwise a message is shown and the handler
			// stops with the document still open.
			if( !int.TryParse( txtFrom.Text, out nFirstPage ) || !int.TryParse( txtTo.Text, out nLastPage ) )
			{
				common.DisplayRes( true, "Pages should be numbers", lblStatus );
				return;
			}
      // Number used in the file name; it stays 1 in multi-page mode, so every image goes to the
      // same file.
      int nImg = 1; // Global image index for multi file saving
			string strImgPref = txtImgPref.Text;
			if( strImgPref == "" ) strImgPref = "IMG";
			int nSelIndex = cmbFmt.SelectedIndex;
      int nNumber = 0; // Total extracted images
      // Multi-page mode needs the box both checked and enabled, and it is enabled only for the
      // GIF, TIFF and DCX entries.
      bool bMultyModeSet = (chkMulty.Enabled && chkMulty.Checked);
      // Result html text
      string strResHTML = "<html><body><h1>Result</h1><br>";
			// Turns the 1-based range into 0-based pages: From 2, To 4 visits pages 1, 2 and 3. If
			// From is greater than To, the loop does not run and 0 files are reported.
			for( int nPage=nFirstPage-1; nPage<nLastPage; nPage++ )
			{
        // get images on a page
        int nImgCnt;
        nRes = XCPro_Defs.PXCp_ImageGetCountOnPage( m_PDF, nPage, out nImgCnt );
        // go through them
        for( int nImage=0; nImage<nImgCnt; nImage++ )
        {
				  int nImgId;
				  XCPro_Defs.PXC_Matrix mtx = new XCPro_Defs.PXC_Matrix();
					// get image
					nRes = XCPro_Defs.PXCp_ImageGetFromPage( m_PDF, nPage, nImage, out nImgId, ref mtx );

					// Format and image type come from the tables at the selected index, and output
					// is 300 DPI; the remaining flags and compression fields are 0.
					XCPro_Defs.PXCp_SaveImageOptions fImgOpt = new XCPro_Defs.PXCp_SaveImageOptions();
					fImgOpt.fmtID = m_nSaveFmt[nSelIndex];
					fImgOpt.imgType = m_nSaveFmtBpp[nSelIndex];
					fImgOpt.bConvertToGray = 0;
					fImgOpt.bDither = 0;
					fImgOpt.bWriteAlpha = 0;
					fImgOpt.xDPI = 300;
					fImgOpt.yDPI = 300;
					fImgOpt.CompressionMethod = 0;
					fImgOpt.CompressionLevel = 0;
          // multipage mode
          if( bMultyModeSet )
            fImgOpt.bAppendToExisting = 1;
          else
            fImgOpt.bAppendToExisting = 0;
					string strResDir = MapPath( Request.ApplicationPath + 
						"/tmp" );
					string strResFile = strImgPref+nImg.ToString()+
						m_strSaveFmtExt[nSelIndex];
					string strResPath = strResDir + "\\" + strResFile;
					// The prefix is typed by the user, so separators or '..' in it could resolve
					// outside tmp. Such a path stops the handler before this image is saved.
					if( !IsInsideDir( strResPath, strResDir ) )
					{
						common.DisplayRes( true, "Invalid image prefix", lblStatus );
						return;
					}

          nRes = XCPro_Defs.PXCp_SaveDocImageIntoFileW( m_PDF, 
		nImgId, strResPath, ref fImgOpt );

					// output result
					string strImgRes = strResFile;
					// create image URL
					strImgRes = Request.Url.AbsoluteUri.Replace(
						"frmExtractImages.aspx", "tmp/"+strImgRes);
					// if multi file mode then show only first
					if( bMultyModeSet )
          {
            // already added link?
            if( strResHTML.IndexOf("<a href=") == -1 )
              strResHTML += "<a href=\""+HttpUtility.HtmlEncode(strImgRes)+
              "\">"+HttpUtility.HtmlEncode(strImgPref+nImg.ToString())+"</a><br>";
          }
					else
						strResHTML += "<a href=\""+HttpUtility.HtmlEncode(strImgRes)+
              "\">"+HttpUtility.HtmlEncode(strImgPref+nImg.ToString())+"</a><br>";
					// increment file number
          nNumber++;
					// Single-file mode moves to the next number for each image. Multi-page mode
					// keeps 1, so later images append to the first file and the IndexOf check
					// above adds only the first link.
					if( !bMultyModeSet ) 
						nImg++; // back to one file
        }
			}
      // statistic
      lblStatus.Text = nNumber.ToString()+" file(s) extracted";
      // Redirect client to result
      string strURL = Request.Url.AbsoluteUri.Replace(
        "frmExtractImages.aspx", "frmMain.aspx");
      strResHTML += "<br><br><b><a href=\"";
      strResHTML += Request.Url.AbsoluteUri;
      strResHTML += "\">Return to Extract images page</a>";
      strResHTML += "&nbsp;&nbsp;&nbsp;<a href=\"";
      strResHTML += strURL;
      strResHTML += "\">Return to main page</a></b>";
      strResHTML += "</html></body>";
      // write result to file in temp directory
      string strResHTMLFile = MapPath( Request.ApplicationPath + 
				"/tmp/result.htm" );
      System.IO.FileStream f = 
        System.IO.File.Create( strResHTMLFile );
      for( int i=0; i<strResHTML.Length; i++ ) f.WriteByte((byte)strResHTML[i]);
      f.Close();
      // release memory (no more needed)
			nRes = XCPro_Defs.PXCp_Delete( m_PDF );
			m_PDF = 0;
			// redirect to result
      strResHTMLFile = Request.Url.AbsoluteUri.Replace(
				"frmExtractImages.aspx", "tmp/result.htm");
      Response.Redirect(strResHTMLFile);
		}

    /// <summary>
    /// Both paths go through Path.GetFullPath, which resolves '..' segments. The directory gets
    /// exactly one trailing separator, so a sibling such as tmp2 does not match tmp, and case is
    /// ignored. Example: dir D:\site\tmp with path D:\site\tmp\..\x.bmp resolves to D:\site\x.bmp,
    /// which does not start with D:\site\tmp\, so the result is false.
    /// </summary>
    private static bool IsInsideDir( string strPath, string strDir )
    {
      string strFullDir = Path.GetFullPath( strDir ).TrimEnd( Path.DirectorySeparatorChar )
        + Path.DirectorySeparatorChar;
      return Path.GetFullPath( strPath ).StartsWith( strFullDir, StringComparison.OrdinalIgnoreCase );
    }

    // if save format support many images then enable checkbox
    private void cmbFmt_SelectedIndexChanged(object sender, System.EventArgs e)
    {
      // Only indices 2, 10 and 13 enable chkMulty. Because btnProcess_Click tests Enabled, picking
      // another format turns multi-page mode off even if the box stays checked.
      int nIndex = cmbFmt.SelectedIndex;
      if( nIndex == 2 /* Compuserve GIF*/ || nIndex == 10 /*TIFF*/ ||
		nIndex == 13 /*DCX*/ )
        chkMulty.Enabled = true;
      else chkMulty.Enabled = false;
    }
  }
}
