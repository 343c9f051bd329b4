/*
 * Static helpers for an ASP.NET page: they prepare an application-relative tmp folder, save
 * uploaded files into it, show results on a status label and release a native document handle.
 * CreateTempDir empties or creates the folder that DownloadFileToDir and GetResultPDFName point
 * into, and both report exceptions through DisplayRes instead of throwing.
 */
using System; 
using System.IO; 
using System.Text; 
using System.Runtime.InteropServices;
using System.Web.UI.WebControls;
using System.Web.UI;
using System.Web;
using System.Drawing;


namespace XCProDemo_aspnet
{
	public class common
	{
		[StructLayout(LayoutKind.Sequential, Pack=1, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		public struct BROWSEINFO 
		{ 
			public uint hwndOwner; 
			public uint pidlRoot; 
			[MarshalAs(UnmanagedType.LPStr)]
			public string pszDisplayName; 
			[MarshalAs(UnmanagedType.LPStr)]
			public string lpszTitle; 
			public uint ulFlags; 
			public uint lpfn; 
			public uint lParam; 
			public int iImage; 
		} 

		[DllImport("shell32")] 
		public static extern int SHBrowseForFolder(ref BROWSEINFO lpbi);
		
		[DllImport("shell32")]
		public static extern int SHGetPathFromIDList(int pidl, StringBuilder pszPath);

		public static void GoToMainPage(Page thePage)
		{
			thePage.Response.Redirect("frmMain.aspx");
		}

		public static string GetSeparatedString(string str)
		{
			string output = str;
			int len = str.Length;
            // Starting at len mod 3 makes the first group hold the leftover digits: "1234567" gets
            // spaces at 1 and 5, giving "1 234 567"; when len is a multiple of 3, the i > 0 test
            // skips index 0.
            int i = len - len/3*3;

		   for(; i < output.Length; i = i + 3)
		      if (i > 0)
			  {
			     output = output.Insert (i, " ");
			     // Steps past the inserted space so the next group is three digits further.
			     i += 1;
			  }
					
			return output;
		}

		public static int GetFileSize(string filename)
		{
			System.IO.FileInfo fi = new System.IO.FileInfo(filename);
			long filesize = fi.Length;
			return (int)filesize;
		}

		public static void StringToShortArr(string text, short []arr)
		{
			// arr must be at least text.Length long; each UTF-16 char is stored as its code value.
			for (int i = 0; i < text.Length; ++i)
				arr[i] = (short) text[i];
		}

		public static void DisplayRes(bool bError, string text, Label lblStatus)
		{
			lblStatus.ForeColor = bError ? Color.Red : Color.Black;
			lblStatus.Text = "Result: " + text;
		}

		public static void CreateTempDir(string tempDir, Label lblStatus)
		{
			try
			{
				// Only top-level files are deleted; subfolders stay, and errors show only when a
				// label is given.
				if (Directory.Exists(tempDir))
					foreach (string d in Directory.GetFiles(tempDir))
						File.Delete(d);
				else 
				{
					Directory.CreateDirectory(tempDir);
				}
			}
			catch(Exception ex)
			{
				if (lblStatus != null)
				   DisplayRes(true, ex.Message, lblStatus);
			}
		}

		public static void CreateTempDir(HttpRequest Request, Label lblStatus)
		{		
			string tempDir = Request.MapPath(Request.ApplicationPath + "/tmp");
            CreateTempDir(tempDir, lblStatus);
		}

		public static string GetResultPDFName(HttpRequest Request)
		{
			return Request.MapPath(Request.ApplicationPath + "/tmp/Result.pdf");
		}
		
		public static string DownloadFileToDir(Page page, string fileName, HttpPostedFile postedFile, Label lblStatus)
		{
			return DownloadFileToDir(page, fileName, postedFile, lblStatus, "application/pdf", true);
		}

		public static string DownloadFileToDir(Page page, string fileName, HttpPostedFile postedFile, Label lblStatus, string contentType, bool bLookAtContentType)
		{
			string strFile = null;
			try
			{
				// A content-type mismatch returns null without saving anything.
				if (bLookAtContentType)
				if (postedFile.ContentType != contentType)
				{
					DisplayRes(true, "The file \"" + HttpUtility.HtmlEncode(postedFile.FileName) + "\" is not a valid pdf file", lblStatus);
					return strFile;
				}
				
				strFile = page.MapPath(page.Request.ApplicationPath + "/tmp/" + fileName + ".pdf");
				// If SaveAs throws, strFile is already set, so a non-null result does not prove
				// the file exists.
				postedFile.SaveAs(strFile);
			}
			catch(Exception ex)
			{
				DisplayRes(true, ex.Message, lblStatus);
			}
			return strFile;
		}

		public static void UninitPDF(ref int pdf)
		{
			// Zero marks no handle, and resetting it lets repeated calls do nothing.
			if (pdf != 0)
			{
				XCPro_Defs.PXCp_Delete(pdf);
				pdf = 0;
			}	
		}
    	
	}
}
