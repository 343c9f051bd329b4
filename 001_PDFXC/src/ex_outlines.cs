/*
 * Builds a one-page PDF bookmark demo. Ex_Outlines makes the document open with its outline panel,
 * then Ex_Outlines_P1 adds a page and draws two framed groups of three labelled boxes. It also
 * adds an outline tree whose entries fit the view to those rectangles. A root entry holds a plain
 * group and a khaki group, each with three child entries.
 */
using System;
namespace PDFXC {
	public class ex_outlines {
		/// <summary>
		/// Returns the status from PXC_AddPage and stops right away if it failed; the results of
		/// later drawing and outline calls are not checked.
		/// </summary>
		static int Ex_Outlines_P1(int pdf) {
			int page, res = PDFXC_Funcs.PXC_AddPage(pdf, Common.PW, Common.PH, out page);
			if (Common.IS_DS_FAILED(res))
				return res;
			double x, y, w, h, x1, y1, w1, h1;
			x = Common.I2L(1);
			y = Common.PH - Common.I2L(1);
			w = Common.PW - Common.I2L(2);
			h = Common.PH / 2 - Common.I2L(2);
			// Splits the inner width into three boxes with four half-unit gaps (left margin, two
			// between, right margin), hence the 2 units subtracted; for example w = 11 units gives
			// w1 = 3 units.
			w1 = (w - Common.I2L(2)) / 3;
			// Leaves half a unit above and below each box inside its frame.
			h1 = h - Common.I2L(1);
			x1 = x + Common.I2L(0.5);
			y1 = y - Common.I2L(0.5);
			IntPtr parent = IntPtr.Zero;
			IntPtr child = IntPtr.Zero;
			// Passed unchanged as the third argument for every leaf entry, while the group entries
			// pass zero or a sibling handle.
			IntPtr prior_child = (IntPtr)1;
			parent = PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, parent, child, true, 0,	"Root Element", PDFXC_Funcs.PXC_OutlineDestination.Dest_Page, 0, 0, 0, 0, Common.black, 0);
			PDFXC_Funcs.PXC_Rect(page, x, y, x + w, y - h);
			PDFXC_Funcs.PXC_StrokePath(page, false);
			IntPtr standard = PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, parent, child, true, 0,"Std. Element", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x, y, x + w, y - h, Common.black, 0);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_StrokePath(page, false);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "BOLD", Common.P2L(15));
			// The last argument is 2 here, 1 for Italic and 3 for Bold-Italic, so the combined
			// style is the sum of the other two.
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Bold", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.black, 2);
			// Steps right by one box width plus the half-unit gap.
			x1 += w1 + Common.I2L(0.5);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_StrokePath(page, false);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "ITALIC", Common.P2L(15));
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Italic", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.black, 1);
			x1 += w1 + Common.I2L(0.5);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_StrokePath(page, false);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "Bold-Italic", Common.P2L(15));
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Bold-Italic", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.black, 3);
			// Moves the frame down by its height plus a one-unit gap for the second group.
			y -= h + Common.I2L(1);
			x1 = x + Common.I2L(0.5);
			y1 = y - Common.I2L(0.5);
			PDFXC_Funcs.PXC_Rect(page, x, y, x + w, y - h);
			PDFXC_Funcs.PXC_StrokePath(page, false);
			// Reassigns standard so the next three leaves attach under Colored Element; the old
			// handle goes in as the third argument.
			standard = PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, parent, standard, true, 0,"Colored Element", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x, y, x + w, y - h, Common.khaki, 0);
			// The fill colour set here stays in effect for all three filled boxes below.
			PDFXC_Funcs.PXC_SetFillColor(page, Common.khaki);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_FillPath(page, false, true, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "Bold", Common.P2L(15));
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Bold", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.khaki, 2);
			x1 += w1 + Common.I2L(0.5);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_FillPath(page, false, true, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "Italic", Common.P2L(15));
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Italic", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.khaki, 1);
			x1 += w1 + Common.I2L(0.5);
			PDFXC_Funcs.PXC_Rect(page, x1, y1, x1 + w1, y1 - h1);
			PDFXC_Funcs.PXC_FillPath(page, false, true, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);
			Common.Title(pdf, page, x1 + w1 / 2, y1 - h1 / 2, "Bold-Italic", Common.P2L(15));
			PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, standard, prior_child, true, 0, "Bold-Italic", PDFXC_Funcs.PXC_OutlineDestination.Dest_FitR, x1, y1, x1 + w1, y1 - h1, Common.khaki, 3);
			return res;
		}
		public static int Ex_Outlines(int pdf) {
			PDFXC_Funcs.PXC_SetPageMode(pdf, PDFXC_Funcs.PXC_PageMode.PageMode_Outlines);
			return Ex_Outlines_P1(pdf);
		}
	}
}
