/*
 * Drives the web demo through Browser against a WebSite fixture that all tests of the class share.
 * Open posts the main page with one operation's radio value and follows the redirect. It then
 * makes the redirected page the target of later posts and can upload a PDF there. Each test posts
 * the operation's form and checks the result it downloads with PDF or image tools.
 */
using System.Collections.Generic;
using System.IO;
using Xunit;

namespace Tests
{
	public class WebSiteTests : IClassFixture<WebSite>
	{
		readonly WebSite site;

		public WebSiteTests(WebSite site)
		{
			this.site = site;
		}

		/// <summary>
		/// Arguments alternate key and value: Map("txtFrom", "2", "txtTo", "3") gives two entries.
		/// A repeated key keeps its last value, and an odd count throws at pairs[i + 1].
		/// </summary>
		static Dictionary<string, string> Map(params string[] pairs)
		{
			Dictionary<string, string> map = new Dictionary<string, string>();
			for (int i = 0; i < pairs.Length; i += 2)
				map[pairs[i]] = pairs[i + 1];
			return map;
		}

		/// <summary>Goes from the main page to operation index and uploads pdf there.</summary>
		Browser Open(int index, string pdf)
		{
			Browser b = new Browser(site);
			b.Get("frmMain.aspx");
			// Takes the value of the radio whose id ends in index: the HTML is split once after
			// its value=" and read up to the next quote. If that radio is missing, [1] throws.
			b.Post("btnNext", Map("rdoList", b.Html.Split(new[] { "id=\"rdoList_" + index + "\" type=\"radio\" name=\"rdoList\" value=\"" }, 2, System.StringSplitOptions.None)[1].Split('"')[0]));
			// The redirect's last path segment becomes Page, so later posts go to the operation
			// page and not to frmMain.aspx.
			b.Page = b.Location.Segments[b.Location.Segments.Length - 1];
			if (pdf != null)
				b.Post("btnAdd", null, Map("inpBrowse", pdf));
			return b;
		}

		/// <summary>The text of the PDF's pages, runs of white space folded.</summary>
		static string Text(string pdf)
		{
			// Folding white space lets page breaks compare as single spaces, as in "a page 2 a
			// page 3".
			return System.Text.RegularExpressions.Regex.Replace(Pdfs.Run("pdftotext", pdf + " -"), "\\s+", " ").Trim();
		}

		static string Pages(string pdf)
		{
			// Trim drops the trailing newline, so the count compares as "3".
			return Pdfs.Run("qpdf", "--show-npages " + pdf).Trim();
		}

		[Fact]
		public void MergeAddsThePagesOfBothUploads()
		{
			Browser b = Open(0, null);
			// No upload happens in Open here; both files go with the process post, and 1 + 2 pages
			// gives 3.
			b.Post("btnProcess", null, Map("somename", Pdfs.Make("a.pdf", 612, 792), "inpFile1", Pdfs.Make("b.pdf", 612, 792, 612, 792)));
			Assert.EndsWith("/tmp/Result.pdf", b.Location.AbsolutePath);
			Assert.Equal("3", Pages(b.Download()));
		}

		[Fact]
		public void OptimizationWritesACompressedResult()
		{
			Browser b = Open(1, Pdfs.Make("a.pdf", 612, 792, 612, 792));
			b.Post("btnProcess");
			string result = b.Download();
			Assert.Equal("2", Pages(result));
			// /ObjStm in the raw bytes shows the result uses object streams.
			Assert.Contains("/ObjStm", File.ReadAllText(result));
		}

		[Fact]
		public void ExtractPagesWritesTheRange()
		{
			Browser b = Open(2, Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792));
			b.Post("btnProcess", Map("txtFrom", "2", "txtTo", "3"));
			Assert.Equal("a page 2 a page 3", Text(b.Download()));
		}

		[Fact]
		public void ExtractImagesLinksTheImagesFromResultHtm()
		{
			Browser b = Open(3, Pdfs.TwoImages());
			b.Post("btnProcess", Map("cmbFmt", "PNG (Portable Network Graphic)"));
			Assert.EndsWith("/tmp/result.htm", b.Location.AbsolutePath);
			Assert.Contains("tmp/IMG1.png\">IMG1</a>", b.Html);
			Assert.Contains("tmp/IMG2.png\">IMG2</a>", b.Html);
			// Resolved against result.htm's URL, so this fetches tmp/IMG2.png.
			b.Location = new System.Uri(b.Location, "IMG2.png");
			Assert.Equal("20x10", Pdfs.Run("identify", "-format %wx%h " + b.Download()));
		}

		[Fact]
		public void PageInfoShowsBoxAndInfo()
		{
			Browser b = Open(4, Pdfs.Make("a.pdf", 612, 792, 300, 400));
			b.Post("btnPageNum", Map("txtPageNum", "2"));
			// Other attributes may stand between value and id.
			Assert.Matches("value=\"300\"[^>]*id=\"txtRight\"", b.Html);
			Assert.Contains("value=\"Title of a.pdf\"", b.Html);
		}

		[Fact]
		public void RotatePageTurnsThePage()
		{
			Browser b = Open(5, Pdfs.Make("a.pdf", 612, 792, 612, 792));
			b.Post("btnProcess", Map("txtPageNum", "2", "cmbAngle", "270"));
			Assert.Matches("Page +2 rot: +270", Pdfs.Run("pdfinfo", "-f 1 -l 2 " + b.Download()));
		}

		[Fact]
		public void TextWatermarkIsWritten()
		{
			Browser b = Open(6, Pdfs.Make("a.pdf", 612, 792));
			b.Post("btnOK", Map("txtWaterText", "DRAFT"));
			Assert.Contains("DRAFT", Pdfs.Run("pdftotext", b.Download() + " -"));
		}

		[Fact]
		public void ImageWatermarkGoesOnItsPage()
		{
			string image = Path.Combine(Server.TempFolder(), "mark.png");
			Pdfs.Run("convert", "-size 30x20 xc:red " + image);
			Browser b = Open(6, Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792));
			// A null button posts the form as the list's own post back does, switching the page to
			// image mode before the image upload.
			b.Post(null, Map("rdoWaterType", "Image"));
			b.Post("btnWaterImageAdd", null, Map("inpWaterImage", image));
			b.Post("btnOK", Map("txtImagePageNumber", "2"));
			string list = Pdfs.Run("pdfimages", "-list " + b.Download());
			Assert.Matches("\n +2 +0 image +30 +20 ", list);
			// pdfimages -list prints two header lines, so three lines in all means exactly one
			// image, the one on page 2.
			Assert.Equal(3, list.Split('\n').Length - 1);
		}

		[Theory]
		[InlineData(6)]
		[InlineData(7)]
		public void DamagedUploadIsRefused(int index)
		{
			string damaged = Path.Combine(Server.TempFolder(), "damaged.pdf");
			File.WriteAllText(damaged, "not a PDF");
			Browser b = Open(index, damaged);
			Assert.Contains("color:Red", b.Html);
		}

		[Fact]
		public void PageNumbersThatAreNotNumbersGetAMessage()
		{
			Browser b = Open(3, Pdfs.TwoImages());
			// An empty From field is sent to draw the page's number check.
			b.Post("btnProcess", Map("txtFrom", ""));
			Assert.Contains("Pages should be numbers", b.Html);

			b = Open(4, Pdfs.Make("a.pdf", 612, 792, 300, 400));
			b.Post("btnPageNum", Map("txtPageNum", "x"));
			Assert.Contains("Page number should be from 1 to 2 range", b.Html);
		}

		[Fact]
		public void PdfVersionIsRewritten()
		{
			Browser b = Open(7, Pdfs.Make("a.pdf", 612, 792));
			b.Post("btnOK", Map("cmbNewVer", "Ver. 1.6"));
			Assert.Contains("Succeed", b.Html);
			b.Location = new System.Uri(b.Location, "tmp/Result.pdf");
			Assert.StartsWith("%PDF-1.6", File.ReadAllText(b.Download()));
		}

		[Fact]
		public void PageOperationRemovesAPage()
		{
			Browser b = Open(8, Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792));
			b.Post("btnProcess", Map("rdoOper", "Remove page", "txtFrom", "2"));
			Assert.Equal("a page 1 a page 3", Text(b.Download()));
		}

		[Fact]
		public void UploadOfANonPdfIsRefused()
		{
			string text = Path.Combine(Server.TempFolder(), "notes.txt");
			File.WriteAllText(text, "not a pdf");
			Browser b = Open(2, text);
			// The page encodes the quotes as &quot;, which are turned back before matching.
			Assert.Contains("The file \"notes.txt\" is not a valid pdf file", b.Html.Replace("&quot;", "\""));
		}
	}
}
