/*
 * Saves each non-empty uploaded file into the application's tmp folder. It then merges every file
 * found there, in the order Directory.GetFiles returns them, into tmp/Result.pdf and redirects the
 * browser to it. The first file is opened as the target, and each later one has all its pages
 * appended before its handle is released. Any file already in tmp takes part, not just this
 * request's uploads.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;

namespace XCProDemo_aspnet
{
	/// <summary>
	/// Summary description for frmMerge.
	/// </summary>
	public class frmMerge : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Button btnProcess;
		protected System.Web.UI.HtmlControls.HtmlInputFile somename;
		protected System.Web.UI.WebControls.Label lblStatus;
		protected System.Web.UI.WebControls.Label lblFile1;
		protected System.Web.UI.WebControls.Label lblFile2;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpFile1;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpFile2;
		protected System.Web.UI.WebControls.Label lblFile3;
		protected System.Web.UI.HtmlControls.HtmlInputFile inpFile3;
		protected System.Web.UI.HtmlControls.HtmlInputFile File2;
		protected System.Web.UI.HtmlControls.HtmlInputFile File3;
		protected System.Web.UI.WebControls.Button btnReturn;

		private void Page_Load(object sender, System.EventArgs e)
		{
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
			this.btnProcess.Click += new System.EventHandler(this.btnProcess_Click);
			this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}

		private void btnProcess_Click(object sender, System.EventArgs e)
		{
			// Create temp directory
			string strTempDir = MapPath( Request.ApplicationPath + "/tmp" );
			common.CreateTempDir(strTempDir, lblStatus);

			// Download files from client to server
			Control ctrlForm = this.Page.FindControl("frmMerge");
			if( ctrlForm != null )
				foreach( Control ctrl in ctrlForm.Controls )
					if(ctrl is HtmlInputFile)
					{
						HtmlInputFile inpFile = (HtmlInputFile)ctrl;
						// Empty inputs are skipped; a failed save ends the handler.
						if( inpFile.PostedFile.ContentLength <= 0 )
							continue;
						if( common.DownloadFileToDir(this, inpFile.ID,
							inpFile.PostedFile, lblStatus) == null )
							return;
					}
			// Get files from temp dir
			string[] strFiles = Directory.GetFiles(strTempDir);
			if( strFiles.Length < 2 )
			{
				common.DisplayRes(true, 
					"Must be selected more than one file", lblStatus);
				return;
			}
			// Merge
			string strResult = strTempDir+"\\Result.pdf";
			int nFile, nDoc, nRes;
      int nMainDoc;
      nRes = XCPro_Defs.PXCp_Init( out nMainDoc, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode );
      // The first file becomes the target document that every later file is appended to.
      nRes = XCPro_Defs.PXCp_ReadDocumentW( nMainDoc,  strFiles[0], 0 );
			// Stops at the first failing status; nRes carries that failure to the write check
			// below.
			for( nFile=1; PXCp_Error.IS_DS_SUCCESSFUL(nRes) && nFile<strFiles.Length; nFile++ )
			{
        nRes = XCPro_Defs.PXCp_Init( out nDoc, XCPro_Defs.g_RegKey, XCPro_Defs.g_DevCode );
        nRes = XCPro_Defs.PXCp_ReadDocumentW( nDoc, strFiles[nFile], 0 );
        if( !PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        {
          XCPro_Defs.PXCp_Delete( nDoc );
          break;
        }
				XCPro_Defs.PXCp_CopyPageRange[] pRange = new XCPro_Defs.PXCp_CopyPageRange[1];
				pRange[0].StartPage = 0;
        int nPagesCount; 
        nRes = XCPro_Defs.PXCp_GetPagesCount( nDoc, out nPagesCount );
				// Whole-document range: a 3-page file gives pages 0 to 2.
				pRange[0].EndPage = nPagesCount-1;
				pRange[0].InsertBefore = -1;
        nRes = XCPro_Defs.PXCp_InsertPagesTo( nDoc, nMainDoc, pRange, 1, 0 );
        XCPro_Defs.PXCp_Delete( nDoc );
			}
      // Result.pdf is written only if the last status was success; the target handle is released
      // in every case.
      if( PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
        nRes = XCPro_Defs.PXCp_WriteDocumentW( nMainDoc, strResult, 
          XCPro_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0 );
      XCPro_Defs.PXCp_Delete( nMainDoc );
			string strURL = Request.Url.AbsoluteUri.Replace(
				"frmMerge.aspx", "tmp/Result.pdf");
			// Errors are shown on the page instead of redirecting.
			if( !PXCp_Error.IS_DS_SUCCESSFUL(nRes) )
			{
				common.DisplayRes( true, PXCp_Error.ShowDSErrorString(nRes), lblStatus);
				return;
			}
			// Redirect client to result
			Response.Redirect(strURL);
		}

		private void btnReturn_Click(object sender, System.EventArgs e)
		{
			common.GoToMainPage(this);
		}
	}
}
