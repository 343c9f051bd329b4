/*
 * Draws one PDF page of vector-shape samples: a Bezier circle, a two-tone monad, an octagon, a
 * Lissajous figure, a rectangle and a rounded rectangle. Ex_Curves runs Ex_Curves_P1, which adds
 * the page and, only if that succeeds, calls the six drawing methods in order on the same page
 * handle. Each method titles its shape in a two-column, three-row grid, builds a path and fills or
 * strokes it before the next one starts.
 */
namespace PDFXC
{
	using System;


	/// <summary>
	/// Examples of curves & polygons
	/// </summary>
	public class ex_curves
	{

		// Fast circle
		static private void Ex_Curve1(int  pdf, int  page)
		{
			//  arc with 4 bezier curves for circle
			double cx = Common.I2L(2.2);
			double cy = Common.PH - Common.I2L(2.5);
			double radius = Common.I2L(1.2);
			// A cubic whose two control points sit at height h beyond its endpoints reaches three
			// quarters of h at its middle, so h = 4/3 of the radius makes each half peak exactly
			// at the radius.
			double alfa = 1.3333333;   /* approx. dist. of c1 and c2 from c0 and c3 respectively */
			double dist = alfa * radius;

			PDFXC_Funcs.PXC_PointF[]	pts = new PDFXC_Funcs.PXC_PointF[6] ;

			// The six points form two cubic segments of control, control, end: the half at cy+dist
			// ending at (cx+radius, cy), then the half at cy-dist returning to (cx-radius, cy),
			// where MoveTo starts the path.
			pts[0].x = pts[4].x = pts[5].x = cx - radius;
			pts[0].y = pts[1].y = cy + dist;

			pts[1].x = pts[2].x = pts[3].x = cx + radius;
			pts[2].y = pts[5].y = cy;

			pts[3].y = pts[4].y = cy - dist;

			Common.Title(pdf, page, cx, cy - radius - Common.I2L(0.1), "FAST-BEZIER \"CIRCLE\"", Common.P2L(15.0)) ;

			PDFXC_Funcs.PXC_SetLineWidth(page, Common.P2L(1.0)) ;
			PDFXC_Funcs.PXC_SetStrokeColor(page, Common.black) ;

			PDFXC_Funcs.PXC_MoveTo(page, cx - radius, cy) ;

			PDFXC_Funcs.PXC_PolyCurve(page, pts, 6) ;
			PDFXC_Funcs.PXC_StrokePath(page, false) ;
		}

		// China monad
		static private void Ex_Curve2(int pdf, int page)
		{
			double cx = Common.I2L(6.2);
			double cy = Common.PH - Common.I2L(2.5);
			double R = Common.I2L(1.2);
			double r = Common.I2L(0.6);

			PDFXC_Funcs.PXC_PointF	c;
			c.x = cx;
			c.y = cy;

			PDFXC_Funcs.PXC_PointF	aa = c;
			// aa and bb sit r below and above the centre, and because r is half of R each small
			// half-circle reaches from the centre to the big circle's rim.
			aa.y -= r;

			PDFXC_Funcs.PXC_PointF	bb = c;
			bb.y += r;

			Common.Title(pdf, page, cx, cy - R - Common.I2L(0.1), "CHINA MONAD", Common.P2L(15.0)) ;

			PDFXC_Funcs.PXC_SetLineWidth(page, 1) ;
			PDFXC_Funcs.PXC_SetDrawingColor(page, Common.black) ;

			PDFXC_Funcs.PXC_Arc(page, ref c, R, 90, -90);

			PDFXC_Funcs.PXC_Arc(page, ref aa, r, 270, 90);

			PDFXC_Funcs.PXC_Arc(page, ref bb, r, -90, 90);

			PDFXC_Funcs.PXC_Circle(page, ref aa, Common.I2L(0.1)) ;

			PDFXC_Funcs.PXC_Circle(page, ref bb, Common.I2L(0.1)) ;

			// Under the even-odd rule each small dot inverts the fill inside it.
			PDFXC_Funcs.PXC_FillPath(page, false, true, PDFXC_Funcs.PXC_FillRule.FillRule_EvenOdd) ;

			// The remaining half of the big circle is added separately and stroked to outline that
			// side.
			PDFXC_Funcs.PXC_Arc(page, ref c, R, 90, 270) ;

			PDFXC_Funcs.PXC_StrokePath(page, false) ;

		}

		// Polygone
		static private void Ex_Curve3(int pdf, int page)
		{
			//   polygon OCTAGON

			double cx = Common.I2L(2.2);
			double cy = Common.PH - Common.I2L(6.0);
			double R = Common.I2L(1.3);
			int N = 8;

			PDFXC_Funcs.PXC_PointF[]	pts = new PDFXC_Funcs.PXC_PointF[N];

			Common.Title(pdf, page, cx, cy - R - Common.I2L(0.1), "POLYGON", Common.P2L(15.0)) ;

			// Starting at -90 degrees with y as cy minus R times the sine puts the first vertex at
			// (cx, cy+R). Each of the 8 steps adds 45 degrees, so the second vertex is at about
			// (cx+0.707R, cy+0.707R).
			double angle = -90.0;
			for(int i=0; i<N; i++)
			{
				pts[i].x = cx + R*Math.Cos(angle*3.1415926535/180);
				pts[i].y = cy - R*Math.Sin(angle*3.1415926535/180);
				angle += 360.0/N;
			}


			PDFXC_Funcs.PXC_Polygon(page, pts, N, Common.PXC_TRUE) ;
			PDFXC_Funcs.PXC_SetFillColor(page, Common.khaki) ;
			PDFXC_Funcs.PXC_FillPath(page, Common.PXC_TRUE, Common.PXC_TRUE, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);

		}

		// Lissajous figure
		static private void Ex_Curve4(int pdf, int page)
		{
			//  Lissajous figure

			double cx = Common.I2L(6.2);
			double cy = Common.PH - Common.I2L(6.0);
			double R = Common.I2L(1.2);
			double phi;

			Common.Title(pdf, page, cx, cy - R - Common.I2L(0.1), "LISSAJOUS FIGURE", Common.P2L(15.0)) ;

			PDFXC_Funcs.PXC_SetFillColor(page, Common.khaki) ;
			PDFXC_Funcs.PXC_SetStrokeColor(page, Common.black) ;

			double x, y;
			// phi advances by pi/100, so the 200 samples span 0 to 1.99 pi. With frequencies 3 and
			// 5, both coordinates repeat at 2 pi, so the last sample lies one step short of the
			// first point.
			for (int i = 0; i < 200; i++)
			{
				phi = 3.1415926535 * i / 100.0 ;
				x = cx + R * Math.Cos (3.0 * phi);
				y = cy - R * Math.Sin (5.0 * phi);

				if (i > 0)

					PDFXC_Funcs.PXC_LineTo(page, x, y) ;
				else
					PDFXC_Funcs.PXC_MoveTo(page, x, y) ;
			}

			// The curve crosses itself, so the winding rule decides which of its enclosed loops
			// are filled.
			PDFXC_Funcs.PXC_FillPath(page, Common.PXC_TRUE, Common.PXC_TRUE, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);

		}

		// Rectangle
		static private void Ex_Curve5(int pdf, int page)
		{
			//  rectangle

			double cx = Common.I2L(2.2);
			double cy = Common.PH - Common.I2L(9.0);
			double width = Common.I2L(2.5);
			double height = Common.I2L(1.2);

			Common.Title(pdf, page, cx, cy - height/2.0 - Common.I2L(0.1), "RECTANGLE", Common.P2L(15.0)) ;

			PDFXC_Funcs.PXC_SetFillColor(page, Common.khaki) ;
			PDFXC_Funcs.PXC_SetStrokeColor(page, Common.black) ;

			// Arguments are left, top, right, bottom, centred on (cx, cy) with half the width to
			// each side and half the height above and below.
			PDFXC_Funcs.PXC_Rect(page, cx-width/2, cy+height/2, cx+width/2, cy-height/2) ;

			PDFXC_Funcs.PXC_FillPath(page, Common.PXC_TRUE, Common.PXC_TRUE, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);

		}

		// RoundRect
		static private void Ex_Curve6(int pdf, int page)
		{
			//  round rectangle

			double cx = Common.I2L(6.2);
			double cy = Common.PH - Common.I2L(9.0);
			double width = Common.I2L(2.5);
			double height = Common.I2L(1.2);

			// Corner rounding is a fifth of each side, and the same sizes are reused for the
			// dashed ellipse below.
			double CX = width/5;
			double CY = height/5;
			double x = cx-width/2;
			double y = cy - height/2;

			PDFXC_Funcs.PXC_RectF NewRect;
			NewRect.left = x;
			NewRect.top = y+height;
			NewRect.right = x+width;
			NewRect.bottom = y;
			
			Common.Title(pdf, page, cx, cy - height/2.0 - Common.I2L(0.1), "ROUND RECTANGLE", Common.P2L(15.0)) ;

			PDFXC_Funcs.PXC_SetFillColor(page, Common.khaki) ;
			PDFXC_Funcs.PXC_SetStrokeColor(page, Common.black) ;

			PDFXC_Funcs.PXC_RoundRect(page,NewRect.left,NewRect.top,NewRect.right,NewRect.bottom ,CX,CY);
			PDFXC_Funcs.PXC_FillPath(page,  Common.PXC_TRUE, Common.PXC_TRUE, PDFXC_Funcs.PXC_FillRule.FillRule_Winding);

			//	Draw dash - line
			PDFXC_Funcs.PXC_SetStrokeColor(page,Common.white);
			PDFXC_Funcs.PXC_SetLineWidth(page, 0);
			PDFXC_Funcs.PXC_SetDash(page,1.0,1.0,0.0);
			// Shrinking the rectangle to CX by CY from its left-top corner places the dashed white
			// ellipse at that rounded corner.
			NewRect.right = NewRect.left + CX;
			NewRect.bottom = NewRect.top - CY;
			PDFXC_Funcs.PXC_Ellipse(page, ref NewRect);
			PDFXC_Funcs.PXC_StrokePath(page, Common.PXC_FALSE);
		}

		static private int Ex_Curves_P1(int pdf)
		{
			int page = 0;

			 // On failure nothing is drawn and the error code returns; on success page holds the
			 // handle every drawing call uses.
			 int ret = PDFXC_Funcs.PXC_AddPage(pdf, Common.PW, Common.PH, out page) ;
			if(Common.IS_DS_FAILED(ret))
					return ret ;

			Common.MainTitle(pdf, page, "CURVES & POLYGONES", Common.PW, Common.PH) ;

			Ex_Curve1(pdf, page) ;
			Ex_Curve2(pdf, page) ;
			Ex_Curve3(pdf, page) ;
			Ex_Curve4(pdf, page) ;
			Ex_Curve5(pdf, page) ;
			Ex_Curve6(pdf, page) ;
			
			return 0 ;
		}

		/// <summary>
		/// Generate PDF
		/// </summary>
		/// <param name="pdf">ID of pdf from PXC_PdfInit</param>
		/// <returns>0 if success, less then 0 if failed</returns>
		static public int Ex_Curves(int pdf)
		{
			int ret;

			// Either branch returns the same value: the error code, or 0 after a full page.
			ret = Ex_Curves_P1(pdf) ;
			if(Common.IS_DS_FAILED(ret))
				return ret ;

			return ret ;
		}
	}
}
