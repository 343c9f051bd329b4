using System;

namespace PDFXC
{
	/// <summary>
	/// Units, page size, colours and the titles shared by the examples. PDF units are points,
	/// 72 to the inch.
	/// </summary>
	public class Common
	{
		public const double PW = 612;	// Letter, 8.5 in
		public const double PH = 792;	// 11 in

		public const uint black = 0x000000;
		public const uint white = 0xFFFFFF;
		public const uint khaki = 0x8CE6F0;	// RGB(240, 230, 140)

		public const bool PXC_TRUE = true;
		public const bool PXC_FALSE = false;

		public static double I2L(double inches)
		{
			return inches * 72.0;
		}

		public static double P2L(double points)
		{
			return points;
		}

		public static bool IS_DS_FAILED(int x)
		{
			return x < 0;
		}

		/// <summary>Writes text centred on x, hanging below y.</summary>
		public static void Title(int pdf, int page, double x, double y, string text, double size)
		{
			int font;
			double width;
			PDFXC_Funcs.PXC_AddFontA(pdf, 700, false, "Arial", out font);
			PDFXC_Funcs.PXC_SetCurrentFont(page, font, size);
			PDFXC_Funcs.PXC_GetTextWidthA(page, text, out width);
			PDFXC_Funcs.PXC_PointF origin;
			origin.x = x - width / 2;
			origin.y = y - size;
			PDFXC_Funcs.PXC_TextOutA(page, ref origin, text);
		}

		/// <summary>Writes the page's heading centred at its top.</summary>
		public static void MainTitle(int pdf, int page, string text, double PW, double PH)
		{
			Title(pdf, page, PW / 2, PH - I2L(0.5), text, P2L(24));
		}
	}
}
