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
	/// Summary description for frmMain.
	/// </summary>
	public class frmMain : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.CheckBox chkRun;
    protected System.Web.UI.WebControls.Button btnNext;
    protected System.Web.UI.WebControls.RadioButtonList rdoList;
		protected System.Web.UI.WebControls.Button btnClose;

		private void Page_Load(object sender, System.EventArgs e)
		{
      if( !Page.IsPostBack )
      {
      // Create temp directory
      common.CreateTempDir( Request, null );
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
			this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
			this.Load += new System.EventHandler(this.Page_Load);
		}

		private void btnNext_Click(object sender, System.EventArgs e)
		{
			DoNext( rdoList.SelectedIndex );
		}

    private void DoNext( int index )
    {
      switch( index )
      {
      case 0:
        Response.Redirect("frmMerge.aspx");
        break;
      case 1:
        Response.Redirect("frmOptimization.aspx");
        break;
      case 2:
        Response.Redirect("frmExtractPages.aspx");
        break;
      case 3:
        Response.Redirect("frmExtractImages.aspx");
        break;
      case 4:
        Response.Redirect("frmPageInfo.aspx");
        break;
      case 5:
        Response.Redirect("frmRotatePage.aspx");
        break;
			case 6:
				Response.Redirect("frmWatermarks.aspx");
				break;
			case 7:
				Response.Redirect("frmPDFVer.aspx");
				break;
			case 8:
				Response.Redirect("frmPageOper.aspx");
				break;
      }
    }
	}
}
