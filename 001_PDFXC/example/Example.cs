using System;

namespace PDFXC
{
	/// <summary>Writes the curves and outlines examples into one PDF: Example.exe out.pdf</summary>
	class Example
	{
		static int Main(string[] args)
		{
			int pdf;
			int ret = PDFXC_Funcs.PXC_NewDocument(out pdf, "Key", "Code");
			if (Common.IS_DS_FAILED(ret))
				return 1;
			// The outlines page comes first: its bookmarks point at page 0.
			ret = ex_outlines.Ex_Outlines(pdf);
			if (!Common.IS_DS_FAILED(ret))
				ret = ex_curves.Ex_Curves(pdf);
			if (!Common.IS_DS_FAILED(ret))
				ret = PDFXC_Funcs.PXC_WriteDocumentA(pdf, args[0]);
			PDFXC_Funcs.PXC_ReleaseDocument(pdf);
			Console.WriteLine(Common.IS_DS_FAILED(ret) ? "Failed: 0x" + ret.ToString("X8") : "Written: " + args[0]);
			return Common.IS_DS_FAILED(ret) ? 1 : 0;
		}
	}
}
