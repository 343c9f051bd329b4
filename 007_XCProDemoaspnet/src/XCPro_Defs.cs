using System;
using System.Runtime.InteropServices;
using System.Text;

namespace XCProDemo_aspnet
{
	/// <summary>
	/// Declarations of the xcpro40 PDF library. Handles are int; every int result is a status
	/// that PXCp_Error tests (failure is negative). Page numbers are zero-based.
	/// </summary>
	public class XCPro_Defs
	{
		// Licence strings handed to PXCp_Init: placeholders, no key is made here.
		public static string g_RegKey = "Key";
		public static string g_DevCode = "Code";

		public struct PXC_RectF
		{
			public double left, top, right, bottom;
		}

		public struct PXC_Matrix
		{
			public double a, b, c, d, e, f;
		}

		/// <summary>Zero-based inclusive page range; InsertBefore -1 appends at the end.</summary>
		public struct PXCp_CopyPageRange
		{
			public int StartPage, EndPage, InsertBefore;
		}

		/// <summary>fmtID is a four-character format code such as "PNG ".</summary>
		public struct PXCp_SaveImageOptions
		{
			public int fmtID, imgType, bConvertToGray, bDither, bWriteAlpha, xDPI, yDPI, CompressionMethod, CompressionLevel, bAppendToExisting;
		}

		public struct PXC_Watermark
		{
			public int m_Size;
			public PXC_WaterType m_Type;
			public int m_Angle;
			public PXC_WaterPlaceType m_PlaceType;
			public PXC_WaterPlaceOrder m_PlaceOrder;
			public int m_Opacity;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 64)] public short[] m_FontName;
			public int m_FontSize;
			public PXC_TextRenderingMode m_Mode;
			public int m_LineWidth;
			public int m_FColor;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 260)] public short[] m_FileName;
			public int m_ImagePageNumber, m_Width, m_Height, m_TransColor, m_bKeepAspect;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 256)] public short[] m_Text;
		}

		public enum PXCp_CreationDisposition { PXCp_CreationDisposition_Overwrite = 0 }
		public enum PXC_PageBox { PB_MediaBox = 0, PB_CropBox, PB_BleedBox, PB_TrimBox, PB_ArtBox }
		public enum PXC_StdInfoField { InfoField_Title = 0, InfoField_Author, InfoField_Subject, InfoField_Keywords, InfoField_Creator, InfoField_Producer }
		public enum PXC_SpecVersion { PDF_Ver10 = 0x10, PDF_Ver11, PDF_Ver12, PDF_Ver13, PDF_Ver14, PDF_Ver15, PDF_Ver16 }
		public enum PXC_WaterType { WaterType_Text = 0, WaterType_Image = 1 }
		/// <summary>Negative, so that a zero-based page index can stand in its place.</summary>
		public enum PXC_WaterPlaceType { PlaceType_AllPages = -1, PlaceType_EvenPages = -2, PlaceType_OddPages = -3 }
		public enum PXC_WaterPlaceOrder { PlaceOrder_Foreground = 0, PlaceOrder_Background = 1 }
		public enum PXC_TextRenderingMode { TextRenderingMode_Fill = 0, TextRenderingMode_Stroke, TextRenderingMode_FillStroke, TextRenderingMode_None }

		[DllImport("xcpro40")] public static extern int PXCp_Init(out int pdf, string key, string devCode);
		[DllImport("xcpro40")] public static extern int PXCp_Delete(int pdf);
		[DllImport("xcpro40", CharSet = CharSet.Unicode)] public static extern int PXCp_ReadDocumentW(int pdf, string fileName, int flags);
		[DllImport("xcpro40", CharSet = CharSet.Unicode)] public static extern int PXCp_WriteDocumentW(int pdf, string fileName, PXCp_CreationDisposition disposition, int flags);
		[DllImport("xcpro40")] public static extern int PXCp_GetPagesCount(int pdf, out int count);
		[DllImport("xcpro40")] public static extern int PXCp_InsertPagesTo(int src, int dst, PXCp_CopyPageRange[] ranges, int count, int flags);
		[DllImport("xcpro40")] public static extern int PXCp_RemovePage(int pdf, int page);
		/// <summary>Answers 0x820F2716 when the page has no such box.</summary>
		[DllImport("xcpro40")] public static extern int PXCp_PageGetBox(int pdf, int page, PXC_PageBox box, out PXC_RectF rect);
		[DllImport("xcpro40")] public static extern int PXCp_PageSetBox(int pdf, int page, PXC_PageBox box, ref PXC_RectF rect);
		[DllImport("xcpro40")] public static extern int PXCp_PageGetRotate(int pdf, int page, out int angle);
		[DllImport("xcpro40")] public static extern int PXCp_PageSetRotate(int pdf, int page, int angle);
		/// <summary>
		/// Writes into str, whose length size gives; size comes back as the text's length. An
		/// empty str asks for the length only.
		/// </summary>
		[DllImport("xcpro40", CharSet = CharSet.Unicode)] public static extern int PXCp_GetDocumentInfoW(int pdf, PXC_StdInfoField field, string str, ref int size);
		[DllImport("xcpro40")] public static extern int PXCp_GetSpecVersion(int pdf, out PXC_SpecVersion version);
		[DllImport("xcpro40")] public static extern int PXCp_SetSpecVersion(int pdf, PXC_SpecVersion version);
		[DllImport("xcpro40")] public static extern int PXCp_OptimizeFonts(int pdf, int flags);
		[DllImport("xcpro40")] public static extern int PXCp_OptimizeRemoveNamedDests(int pdf);
		[DllImport("xcpro40")] public static extern int PXCp_OptimizeStreamCompression(int pdf);
		[DllImport("xcpro40")] public static extern int PXCp_ImageGetCountOnPage(int pdf, int page, out int count);
		[DllImport("xcpro40")] public static extern int PXCp_ImageGetFromPage(int pdf, int page, int index, out int image, ref PXC_Matrix matrix);
		[DllImport("xcpro40", CharSet = CharSet.Unicode)] public static extern int PXCp_SaveDocImageIntoFileW(int pdf, int image, string fileName, ref PXCp_SaveImageOptions options);
		[DllImport("xcpro40")] public static extern int PXCp_AddWatermark(int pdf, ref PXC_Watermark watermark);
		/// <summary>Writes the error's text into buf; returns the length it needs.</summary>
		[DllImport("xcpro40")] public static extern int PXCp_Err_FormatErrorCode(int code, StringBuilder buf, int maxlen);
	}

	/// <summary>Tests the library's status codes and gives their texts.</summary>
	public class PXCp_Error
	{
		public static bool IS_DS_SUCCESSFUL(int code)
		{
			return code >= 0;
		}

		public static string ShowDSErrorString(int code)
		{
			StringBuilder buf = new StringBuilder(512);
			XCPro_Defs.PXCp_Err_FormatErrorCode(code, buf, buf.Capacity);
			return buf.ToString();
		}
	}
}
