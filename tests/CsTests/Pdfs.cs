using System.Diagnostics;
using System.IO;
using PDFXC;

namespace Tests
{
	/// <summary>Makes the tests' input PDFs through the pdfxc stand-in.</summary>
	public static class Pdfs
	{
		/// <summary>A PDF "name.pdf" whose page i (from 1) reads "name page i", sizes given as width, height pairs.</summary>
		public static string Make(string name, params double[] sizes)
		{
			string file = Path.Combine(Server.TempFolder(), name);
			int pdf, page, font;
			PDFXC_Funcs.PXC_NewDocument(out pdf, "Key", "Code");
			PDFXC_Funcs.PXC_SetDocumentInfoA(pdf, PDFXC_Funcs.PXC_StdInfoField.InfoField_Title, "Title of " + name);
			PDFXC_Funcs.PXC_SetDocumentInfoA(pdf, PDFXC_Funcs.PXC_StdInfoField.InfoField_Author, "Tests");
			for (int i = 0; i < sizes.Length / 2; i++)
			{
				PDFXC_Funcs.PXC_AddPage(pdf, sizes[2 * i], sizes[2 * i + 1], out page);
				PDFXC_Funcs.PXC_AddFontA(pdf, 400, false, "Arial", out font);
				PDFXC_Funcs.PXC_SetCurrentFont(page, font, 20);
				PDFXC_Funcs.PXC_PointF at;
				at.x = 72;
				at.y = sizes[2 * i + 1] - 72;
				PDFXC_Funcs.PXC_TextOutA(page, ref at, Path.GetFileNameWithoutExtension(name) + " page " + (i + 1));
			}
			PDFXC_Funcs.PXC_WriteDocumentA(pdf, file);
			PDFXC_Funcs.PXC_ReleaseDocument(pdf);
			return file;
		}
	
		/// <summary>Runs a tool and returns what it printed.</summary>
		public static string Run(string tool, string args, string input = null)
		{
			ProcessStartInfo psi = new ProcessStartInfo(tool, args);
			psi.UseShellExecute = false;
			psi.RedirectStandardOutput = true;
			psi.RedirectStandardInput = input != null;
			using (Process p = Process.Start(psi))
			{
				if (input != null)
				{
					p.StandardInput.Write(input);
					p.StandardInput.Close();
				}
				string output = p.StandardOutput.ReadToEnd();
				p.WaitForExit();
				return output;
			}
		}
	}
}
