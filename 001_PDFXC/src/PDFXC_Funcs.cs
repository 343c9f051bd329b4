using System;
using System.Runtime.InteropServices;

namespace PDFXC
{
	/// <summary>
	/// P/Invoke declarations for the native pdfxc PDF-creation library. Documents and pages are
	/// int handles; every int result is a status that IS_DS_FAILED tests (failure is negative).
	/// Coordinates are PDF units with y going up; colours are 0x00BBGGRR values.
	/// </summary>
	public class PDFXC_Funcs
	{
		public struct PXC_PointF
		{
			public double x;
			public double y;
		}

		public struct PXC_RectF
		{
			public double left;
			public double top;
			public double right;
			public double bottom;
		}

		public enum PXC_FillRule
		{
			FillRule_Winding = 0,
			FillRule_EvenOdd = 1,
		}

		public enum PXC_OutlineDestination
		{
			Dest_Page = 0,
			Dest_FitR = 1,
		}

		public enum PXC_PageMode
		{
			PageMode_Outlines = 1,
		}

		public enum PXC_StdInfoField
		{
			InfoField_Title = 0,
			InfoField_Author = 1,
			InfoField_Keywords = 3,
			InfoField_Creator = 4,
		}

		public enum PXC_CompressionType
		{
			ComprType_C_Auto = 1,
		}

		/// <summary>Makes a new document; key and code are the licence strings.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_NewDocument(out int pdf, string key, string code);
		/// <summary>Frees the document and every page and image handle it gave out.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_ReleaseDocument(int pdf);
		[DllImport("pdfxc")]
		public static extern int PXC_WriteDocumentA(int pdf, string filename);
		[DllImport("pdfxc")]
		public static extern int PXC_SetDocumentInfoA(int pdf, PXC_StdInfoField field, string value);
		/// <summary>
		/// The two flags compress the page content and the fonts; the types choose how colour,
		/// indexed and mono images are compressed, with quality for lossy compression.
		/// </summary>
		[DllImport("pdfxc")]
		public static extern int PXC_SetCompression(int pdf, bool compressText, bool compressFonts,
			PXC_CompressionType colorType, int quality, PXC_CompressionType indexedType, PXC_CompressionType monoType);
		[DllImport("pdfxc")]
		public static extern int PXC_SetPageMode(int pdf, PXC_PageMode mode);
		[DllImport("pdfxc")]
		public static extern int PXC_AddPage(int pdf, double width, double height, out int page);

		[DllImport("pdfxc")]
		public static extern int PXC_AddImageFromHBITMAP(int pdf, IntPtr hBitmap, IntPtr palette, out int image);
		[DllImport("pdfxc")]
		public static extern int PXC_GetImageDimension(int pdf, int image, out double width, out double height);
		/// <summary>Draws the image with its top-left corner at (x, y), w wide and h high.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_PlaceImage(int page, int image, double x, double y, double w, double h);

		[DllImport("pdfxc")]
		public static extern int PXC_SetLineWidth(int page, double width);
		[DllImport("pdfxc")]
		public static extern int PXC_SetDash(int page, double dash, double gap, double phase);
		[DllImport("pdfxc")]
		public static extern int PXC_SetStrokeColor(int page, uint color);
		[DllImport("pdfxc")]
		public static extern int PXC_SetFillColor(int page, uint color);
		/// <summary>Sets the stroke and the fill colour together.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_SetDrawingColor(int page, uint color);

		[DllImport("pdfxc")]
		public static extern int PXC_MoveTo(int page, double x, double y);
		[DllImport("pdfxc")]
		public static extern int PXC_LineTo(int page, double x, double y);
		/// <summary>Cubic curves from the current point, three points each.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_PolyCurve(int page, PXC_PointF[] points, int count);
		[DllImport("pdfxc")]
		public static extern int PXC_Polygon(int page, PXC_PointF[] points, int count, bool close);
		/// <summary>
		/// Arc from angle a1 to a2 in degrees (0 along +x, 90 straight up), running clockwise
		/// when a2 is greater than a1 and counter-clockwise when it is smaller; joined to the
		/// current point, if there is one.
		/// </summary>
		[DllImport("pdfxc")]
		public static extern int PXC_Arc(int page, ref PXC_PointF center, double radius, double a1, double a2);
		[DllImport("pdfxc")]
		public static extern int PXC_Circle(int page, ref PXC_PointF center, double radius);
		[DllImport("pdfxc")]
		public static extern int PXC_Ellipse(int page, ref PXC_RectF rect);
		[DllImport("pdfxc")]
		public static extern int PXC_Rect(int page, double left, double top, double right, double bottom);
		/// <summary>cx and cy are the corner radii.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_RoundRect(int page, double left, double top, double right, double bottom, double cx, double cy);
		/// <summary>Fills the current path (closing it first when asked), and strokes its outline too when stroke is set.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_FillPath(int page, bool close, bool stroke, PXC_FillRule rule);
		[DllImport("pdfxc")]
		public static extern int PXC_StrokePath(int page, bool close);

		/// <summary>A standard font by face name, with weight 400 regular and 700 bold.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_AddFontA(int pdf, int weight, bool italic, string face, out int font);
		[DllImport("pdfxc")]
		public static extern int PXC_SetCurrentFont(int page, int font, double size);
		[DllImport("pdfxc")]
		public static extern int PXC_GetTextWidthA(int page, string text, out double width);
		/// <summary>Writes black text with its baseline starting at origin.</summary>
		[DllImport("pdfxc")]
		public static extern int PXC_TextOutA(int page, ref PXC_PointF origin, string text);

		/// <summary>
		/// Adds a bookmark under parent (0: top level) after the sibling "after" (any value that
		/// is not an entry of parent's puts it last). It opens page number pageNum (0 is the
		/// first page), or the rectangle left, top, right, bottom on it for Dest_FitR; style is
		/// 1 italic, 2 bold. Returns the entry's handle, or 0 on failure.
		/// </summary>
		[DllImport("pdfxc")]
		public static extern IntPtr PXC_AddOutlineEntryW(int pdf, IntPtr parent, IntPtr after, bool open, int pageNum,
			[MarshalAs(UnmanagedType.LPWStr)] string title, PXC_OutlineDestination dest,
			double left, double top, double right, double bottom, uint color, int style);
	}
}
