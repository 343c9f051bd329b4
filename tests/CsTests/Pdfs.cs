/*
 * Helpers that build the PDFs the tests read. Make writes a text PDF with one labelled page per
 * size pair through PDFXC_Funcs. TwoImages writes a PDF by hand and has qpdf rewrite it. Run
 * starts a command-line tool and returns its standard output. Both builders write into
 * Server.TempFolder() and return the path of the finished file.
 */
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
			// Sizes are read in pairs, and an odd trailing value is ignored. For example,
			// Make("a.pdf", 612, 792, 200, 100) gives a 612x792 page and a 200x100 page.
			for (int i = 0; i < sizes.Length / 2; i++)
			{
				PDFXC_Funcs.PXC_AddPage(pdf, sizes[2 * i], sizes[2 * i + 1], out page);
				PDFXC_Funcs.PXC_AddFontA(pdf, 400, false, "Arial", out font);
				PDFXC_Funcs.PXC_SetCurrentFont(page, font, 20);
				PDFXC_Funcs.PXC_PointF at;
				at.x = 72;
				// PDF y counts up from the bottom, so the text starts 72 points in from the left
				// and down from the top: on a 792-high page, at y=720.
				at.y = sizes[2 * i + 1] - 72;
				PDFXC_Funcs.PXC_TextOutA(page, ref at, Path.GetFileNameWithoutExtension(name) + " page " + (i + 1));
			}
			PDFXC_Funcs.PXC_WriteDocumentA(pdf, file);
			PDFXC_Funcs.PXC_ReleaseDocument(pdf);
			return file;
		}
	
		/// <summary>
		/// A one-page PDF showing two RGB images, red 40x30 and blue 20x10, written by hand and
		/// tidied by qpdf.
		/// </summary>
		public static string TwoImages()
		{
			string raw = Path.Combine(Server.TempFolder(), "raw.pdf"), file = Path.Combine(Path.GetDirectoryName(raw), "images.pdf");
			string red = "\xFF\0\0", blue = "\0\0\xFF";
			System.Text.StringBuilder pdf = new System.Text.StringBuilder("%PDF-1.4\n");
			pdf.Append("1 0 obj << /Type /Catalog /Pages 2 0 R >> endobj\n");
			pdf.Append("2 0 obj << /Type /Pages /Kids [3 0 R] /Count 1 >> endobj\n");
			pdf.Append("3 0 obj << /Type /Page /Parent 2 0 R /MediaBox [0 0 200 200] /Contents 4 0 R " +
				"/Resources << /XObject << /Im1 5 0 R /Im2 6 0 R >> >> >> endobj\n");
			// Each cm matrix scales an image's unit square to its size in points: 40x30 at (10,10)
			// and 20x10 at (100,100).
			string content = "q 40 0 0 30 10 10 cm /Im1 Do Q q 20 0 0 10 100 100 cm /Im2 Do Q";
			pdf.Append("4 0 obj << /Length " + content.Length + " >> stream\n" + content + "\nendstream endobj\n");
			// DeviceRGB at 8 bits takes 3 bytes per pixel, so the 40x30 image has 1200 pixels and
			// 3600 bytes.
			string[] data = { string.Concat(System.Linq.Enumerable.Repeat(red, 40 * 30)), string.Concat(System.Linq.Enumerable.Repeat(blue, 20 * 10)) };
			int[,] size = { { 40, 30 }, { 20, 10 } };
			for (int i = 0; i < 2; i++)
				pdf.Append((5 + i) + " 0 obj << /Type /XObject /Subtype /Image /Width " + size[i, 0] + " /Height " + size[i, 1] +
					" /ColorSpace /DeviceRGB /BitsPerComponent 8 /Length " + data[i].Length + " >> stream\n" + data[i] + "\nendstream endobj\n");
			// The file has no cross-reference table; qpdf reconstructs one when it rewrites raw
			// into file.
			pdf.Append("trailer << /Root 1 0 R /Size 7 >>\n%%EOF\n");
			// ISO-8859-1 writes each char from 0 to 255 as one byte, so the /Length values counted
			// in chars match the bytes on disk.
			File.WriteAllText(raw, pdf.ToString(), System.Text.Encoding.GetEncoding("ISO-8859-1"));
			Run("qpdf", raw + " " + file);
			return file;
		}

		/// <summary>Runs a tool and returns what it printed.</summary>
		public static string Run(string tool, string args, string input = null)
		{
			ProcessStartInfo psi = new ProcessStartInfo(tool, args);
			psi.UseShellExecute = false;
			psi.RedirectStandardOutput = true;
			// Standard input is redirected only when there is input; closing it afterwards tells
			// the tool that the input has ended.
			psi.RedirectStandardInput = input != null;
			using (Process p = Process.Start(psi))
			{
				if (input != null)
				{
					p.StandardInput.Write(input);
					p.StandardInput.Close();
				}
				// The output is read to its end before WaitForExit, so the tool cannot stall on a
				// full pipe. Standard error is not captured.
				string output = p.StandardOutput.ReadToEnd();
				p.WaitForExit();
				return output;
			}
		}
	}
}
