/*
 * Checks the ex_curves and ex_outlines examples by running them against the PDFXC functions and
 * reading the written file back with PDF command-line tools. Write creates a document, lets the
 * example draw into it, writes it into a fresh temp folder and releases the handle. It then
 * requires qpdf's check to report a clean file before any test looks at the content. The last test
 * hands both examples a handle that is already released and expects their failure result to come
 * back.
 */
using System.IO;
using PDFXC;
using Xunit;

namespace Tests
{
	public class PdfxcTests
	{
		/// <summary>Writes one example into a new document, as the example program does.</summary>
		static string Write(System.Func<int, int> example)
		{
			string file = Path.Combine(Server.TempFolder(), "example.pdf");
			int pdf;
			// Each PDFXC call must return 0 here, so a failing example stops the test at its own
			// step.
			Assert.Equal(0, PDFXC_Funcs.PXC_NewDocument(out pdf, "Key", "Code"));
			Assert.Equal(0, example(pdf));
			Assert.Equal(0, PDFXC_Funcs.PXC_WriteDocumentA(pdf, file));
			PDFXC_Funcs.PXC_ReleaseDocument(pdf);
			Assert.Contains("No syntax or stream encoding errors", Pdfs.Run("qpdf", "--check " + file));
			return file;
		}

		[Fact]
		public void CurvesPageHasItsSixCaptionedFigures()
		{
			string text = Pdfs.Run("pdftotext", Write(ex_curves.Ex_Curves) + " -");
			// Each caption must end a line of the pdftotext output, not just occur somewhere in
			// it.
			foreach (string caption in new[] { "CURVES & POLYGONES", "FAST-BEZIER \"CIRCLE\"", "CHINA MONAD", "POLYGON",
				"LISSAJOUS FIGURE", "RECTANGLE", "ROUND RECTANGLE" })
				Assert.Contains(caption + "\n", text);
		}

		[Fact]
		public void OutlinesOpenWithTheBookmarkTree()
		{
			string json = Pdfs.Run("qpdf", "--json " + Write(ex_outlines.Ex_Outlines));
			Assert.Contains("\"/PageMode\": \"/UseOutlines\"", json);
			// The inline Python walks the outline tree from qpdf's JSON, joins sibling titles with
			// commas and puts a node's children in parentheses.
			string tree = Pdfs.Run("python3", "-c \"import json,sys\n" +
				"def w(o): return ','.join(e['title'] + ('(' + w(e['kids']) + ')' if e['kids'] else '') for e in o)\n" +
				"print(w(json.load(sys.stdin)['outlines']))\"", json);
			Assert.Equal("Root Element(Std. Element(Bold,Italic,Bold-Italic),Colored Element(Bold,Italic,Bold-Italic))\n", tree);
		}

		[Fact]
		public void FailedPageAddIsReturned()
		{
			int pdf;
			PDFXC_Funcs.PXC_NewDocument(out pdf, "Key", "Code");
			// Released before use, so the examples' first call on this handle must fail.
			PDFXC_Funcs.PXC_ReleaseDocument(pdf);
			Assert.True(Common.IS_DS_FAILED(ex_curves.Ex_Curves(pdf)));
			Assert.True(Common.IS_DS_FAILED(ex_outlines.Ex_Outlines(pdf)));
		}
	}
}
