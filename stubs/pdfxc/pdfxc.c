/* Stand-in for the pdfxc PDF-creation library, written from the declarations in
   001_PDFXC/src/PDFXC_Funcs.cs. It hands the work on to libharu: documents, pages, paths,
   colours, text, outlines, document info and images (read back from the gdi32 stand-in's
   bitmaps). Handles are small integers; failures return a negative code. */
#include <hpdf.h>
#include <math.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <uchar.h>

#define ERR_HANDLE  ((int)0x80010001)
#define ERR_ARG     ((int)0x80010002)
#define ERR_LIBHARU ((int)0x80020000)	/* | libharu's error number */

#define MAX_DOCS 16
#define MAX_PAGES 1024
#define MAX_OUTLINES 256

typedef struct {
	int parent, next, first, page, dest, style, open;	/* entry indices + 2, 0 for none */
	char *title;
	double l, t, r, b;
	unsigned color;
} outline_t;

typedef struct {
	HPDF_Doc pdf;
	HPDF_STATUS error;
	int npages, noutlines, first_outline;
	HPDF_Page pages[MAX_PAGES];
	outline_t outlines[MAX_OUTLINES];
} doc_t;

static doc_t *docs[MAX_DOCS];
/* Paths are kept here until they are painted, so that colours and line settings may change
   while a path is being built, which PDF itself does not allow. */
typedef struct { char op; double v[6]; } seg_t;
typedef struct { int doc; HPDF_Page page; seg_t *path; int n, cap; } page_t;
static page_t pages[MAX_PAGES];
static int npages;
static HPDF_Font fonts[64];
static int nfonts;

static void on_error(HPDF_STATUS error_no, HPDF_STATUS detail_no, void *user_data)
{
	((doc_t *)user_data)->error = error_no;
}

static doc_t *get_doc(int pdf) { return pdf > 0 && pdf <= MAX_DOCS ? docs[pdf - 1] : NULL; }

static page_t *get_page(int page)
{
	return page > 0 && page <= npages && docs[pages[page - 1].doc] ? &pages[page - 1] : NULL;
}

static int seg(page_t *p, char op, double a, double b, double c, double d, double e, double f)
{
	if (p->n == p->cap) p->path = realloc(p->path, (p->cap = p->cap * 2 + 16) * sizeof(seg_t));
	p->path[p->n].op = op;
	p->path[p->n].v[0] = a; p->path[p->n].v[1] = b; p->path[p->n].v[2] = c;
	p->path[p->n].v[3] = d; p->path[p->n].v[4] = e; p->path[p->n].v[5] = f;
	p->n++;
	return 0;
}

#define MOVE(p, x, y) seg(p, 'm', x, y, 0, 0, 0, 0)
#define LINE(p, x, y) seg(p, 'l', x, y, 0, 0, 0, 0)
#define CURVE(p, a, b, c, d, e, f) seg(p, 'c', a, b, c, d, e, f)
#define CLOSE(p) seg(p, 'h', 0, 0, 0, 0, 0, 0)

/* Hands the kept path to libharu, ready for a painting operator. */
static HPDF_STATUS emit(page_t *p)
{
	HPDF_STATUS st = HPDF_OK;
	int i;
	for (i = 0; i < p->n && st == HPDF_OK; i++) {
		double *v = p->path[i].v;
		switch (p->path[i].op) {
		case 'm': st = HPDF_Page_MoveTo(p->page, v[0], v[1]); break;
		case 'l': st = HPDF_Page_LineTo(p->page, v[0], v[1]); break;
		case 'c': st = HPDF_Page_CurveTo(p->page, v[0], v[1], v[2], v[3], v[4], v[5]); break;
		case 'r': st = HPDF_Page_Rectangle(p->page, v[0], v[1], v[2], v[3]); break;
		default: st = HPDF_Page_ClosePath(p->page);
		}
	}
	p->n = 0;
	return st;
}

/* Turns a libharu status into this library's result. */
static int result(HPDF_STATUS st) { return st == HPDF_OK ? 0 : (int)(ERR_LIBHARU | (st & 0xffff)); }

static void rgb(unsigned c, double *r, double *g, double *b)
{
	*r = (c & 0xff) / 255.0;
	*g = (c >> 8 & 0xff) / 255.0;
	*b = (c >> 16 & 0xff) / 255.0;
}

int PXC_NewDocument(int *pdf, const char *key, const char *code)
{
	int i;
	for (i = 0; i < MAX_DOCS && docs[i]; i++);
	if (i == MAX_DOCS || !pdf) return ERR_HANDLE;
	docs[i] = calloc(1, sizeof(doc_t));
	docs[i]->pdf = HPDF_New(on_error, docs[i]);
	*pdf = i + 1;
	return 0;
}

int PXC_ReleaseDocument(int pdf)
{
	doc_t *d = get_doc(pdf);
	int i;
	if (!d) return ERR_HANDLE;
	for (i = 0; i < d->noutlines; i++) free(d->outlines[i].title);
	HPDF_Free(d->pdf);
	free(d);
	docs[pdf - 1] = NULL;
	return 0;
}

int PXC_SetDocumentInfoA(int pdf, int field, const char *value)
{
	static const HPDF_InfoType info[] = { HPDF_INFO_TITLE, HPDF_INFO_AUTHOR, HPDF_INFO_SUBJECT,
		HPDF_INFO_KEYWORDS, HPDF_INFO_CREATOR, HPDF_INFO_PRODUCER };
	doc_t *d = get_doc(pdf);
	if (!d) return ERR_HANDLE;
	if (field < 0 || field >= (int)(sizeof info / sizeof *info)) return ERR_ARG;
	return result(HPDF_SetInfoAttr(d->pdf, info[field], value ? value : ""));
}

int PXC_SetCompression(int pdf, int text, int fonts_, int color, int quality, int indexed, int mono)
{
	doc_t *d = get_doc(pdf);
	if (!d) return ERR_HANDLE;
	return result(HPDF_SetCompressionMode(d->pdf, (text ? HPDF_COMP_TEXT : 0) | (fonts_ ? HPDF_COMP_METADATA : 0) |
		(color || indexed || mono ? HPDF_COMP_IMAGE : 0)));
}

int PXC_SetPageMode(int pdf, int mode)
{
	doc_t *d = get_doc(pdf);
	if (!d) return ERR_HANDLE;
	return result(HPDF_SetPageMode(d->pdf, mode == 1 ? HPDF_PAGE_MODE_USE_OUTLINE : HPDF_PAGE_MODE_USE_NONE));
}

int PXC_AddPage(int pdf, double width, double height, int *page)
{
	doc_t *d = get_doc(pdf);
	HPDF_Page p;
	if (!d) return ERR_HANDLE;
	if (!page || width <= 0 || height <= 0 || npages == MAX_PAGES || d->npages == MAX_PAGES) return ERR_ARG;
	if (!(p = HPDF_AddPage(d->pdf))) return result(d->error);
	HPDF_Page_SetWidth(p, width);
	HPDF_Page_SetHeight(p, height);
	d->pages[d->npages++] = p;
	memset(&pages[npages], 0, sizeof(page_t));
	pages[npages].doc = pdf - 1;
	pages[npages].page = p;
	*page = ++npages;
	return 0;
}

/* ---- drawing ---- */

#define PAGE_OR_FAIL page_t *p = get_page(page); if (!p) return ERR_HANDLE

int PXC_SetLineWidth(int page, double width) { PAGE_OR_FAIL; return result(HPDF_Page_SetLineWidth(p->page, width)); }

int PXC_SetDash(int page, double dash, double gap, double phase)
{
	HPDF_UINT16 ptn[2];
	PAGE_OR_FAIL;
	ptn[0] = (HPDF_UINT16)(dash < 1 ? 1 : dash + 0.5);
	ptn[1] = (HPDF_UINT16)(gap < 1 ? 1 : gap + 0.5);
	return result(HPDF_Page_SetDash(p->page, ptn, 2, (HPDF_UINT)phase));
}

int PXC_SetStrokeColor(int page, unsigned color)
{
	double r, g, b;
	PAGE_OR_FAIL;
	rgb(color, &r, &g, &b);
	return result(HPDF_Page_SetRGBStroke(p->page, r, g, b));
}

int PXC_SetFillColor(int page, unsigned color)
{
	double r, g, b;
	PAGE_OR_FAIL;
	rgb(color, &r, &g, &b);
	return result(HPDF_Page_SetRGBFill(p->page, r, g, b));
}

int PXC_SetDrawingColor(int page, unsigned color)
{
	int ret = PXC_SetStrokeColor(page, color);
	return ret ? ret : PXC_SetFillColor(page, color);
}

int PXC_MoveTo(int page, double x, double y) { PAGE_OR_FAIL; return MOVE(p, x, y); }

/* Starts a subpath at (x, y), or joins it to the current one with a line. */
static int join(page_t *p, double x, double y) { return p->n ? LINE(p, x, y) : MOVE(p, x, y); }

int PXC_LineTo(int page, double x, double y) { PAGE_OR_FAIL; return join(p, x, y); }

typedef struct { double x, y; } point_t;
typedef struct { double left, top, right, bottom; } rect_t;

int PXC_PolyCurve(int page, const point_t *pts, int count)
{
	int i;
	PAGE_OR_FAIL;
	if (!pts || count < 3 || count % 3 || !p->n) return ERR_ARG;
	for (i = 0; i < count; i += 3)
		CURVE(p, pts[i].x, pts[i].y, pts[i + 1].x, pts[i + 1].y, pts[i + 2].x, pts[i + 2].y);
	return 0;
}

int PXC_Polygon(int page, const point_t *pts, int count, int close)
{
	int i;
	PAGE_OR_FAIL;
	if (!pts || count < 2) return ERR_ARG;
	MOVE(p, pts[0].x, pts[0].y);
	for (i = 1; i < count; i++) LINE(p, pts[i].x, pts[i].y);
	return close ? CLOSE(p) : 0;
}

/* Elliptic arc on centre (cx, cy) with radii rx, ry from angle a to a + sweep (degrees,
   counter-clockwise for a positive sweep), in Bezier pieces of at most 90 degrees. */
static void arc(page_t *p, double cx, double cy, double rx, double ry, double a, double sweep)
{
	int i, n = (int)ceil(fabs(sweep) / 90.0 - 1e-9);
	double step, k;
	if (n < 1) n = 1;
	step = sweep / n * M_PI / 180.0;
	k = 4.0 / 3.0 * tan(step / 4);
	a *= M_PI / 180.0;
	join(p, cx + rx * cos(a), cy + ry * sin(a));
	for (i = 0; i < n; i++, a += step)
		CURVE(p, cx + rx * (cos(a) - k * sin(a)), cy + ry * (sin(a) + k * cos(a)),
			cx + rx * (cos(a + step) + k * sin(a + step)), cy + ry * (sin(a + step) - k * cos(a + step)),
			cx + rx * cos(a + step), cy + ry * sin(a + step));
}

int PXC_Arc(int page, const point_t *c, double radius, double a1, double a2)
{
	double sweep = a2 - a1;
	PAGE_OR_FAIL;
	if (!c || radius <= 0) return ERR_ARG;
	/* Clockwise towards a larger a2, counter-clockwise towards a smaller one. */
	while (sweep > 0) sweep -= 360;
	while (sweep < -360) sweep += 360;
	if (a2 < a1) sweep += 360;
	arc(p, c->x, c->y, radius, radius, a1, sweep);
	return 0;
}

/* Closed ellipse as a subpath of its own. */
static int ellipse(page_t *p, double cx, double cy, double rx, double ry)
{
	MOVE(p, cx + rx, cy);
	arc(p, cx, cy, rx, ry, 0, 360);
	return CLOSE(p);
}

int PXC_Circle(int page, const point_t *c, double radius)
{
	PAGE_OR_FAIL;
	if (!c || radius <= 0) return ERR_ARG;
	return ellipse(p, c->x, c->y, radius, radius);
}

int PXC_Ellipse(int page, const rect_t *r)
{
	PAGE_OR_FAIL;
	if (!r) return ERR_ARG;
	return ellipse(p, (r->left + r->right) / 2, (r->top + r->bottom) / 2, fabs(r->right - r->left) / 2, fabs(r->top - r->bottom) / 2);
}

int PXC_Rect(int page, double left, double top, double right, double bottom)
{
	PAGE_OR_FAIL;
	return seg(p, 'r', fmin(left, right), fmin(top, bottom), fabs(right - left), fabs(top - bottom), 0, 0);
}

int PXC_RoundRect(int page, double left, double top, double right, double bottom, double cx, double cy)
{
	double l = fmin(left, right), r = fmax(left, right), b = fmin(top, bottom), t = fmax(top, bottom);
	PAGE_OR_FAIL;
	cx = fmin(fabs(cx), (r - l) / 2);
	cy = fmin(fabs(cy), (t - b) / 2);
	MOVE(p, r - cx, t);
	arc(p, l + cx, t - cy, cx, cy, 90, 90);
	arc(p, l + cx, b + cy, cx, cy, 180, 90);
	arc(p, r - cx, b + cy, cx, cy, 270, 90);
	arc(p, r - cx, t - cy, cx, cy, 0, 90);
	return CLOSE(p);
}

int PXC_FillPath(int page, int close, int stroke, int rule)
{
	int eo = rule == 1;
	PAGE_OR_FAIL;
	if (!p->n) return ERR_ARG;
	if (close) CLOSE(p);
	emit(p);
	if (stroke) return result(eo ? HPDF_Page_EofillStroke(p->page) : HPDF_Page_FillStroke(p->page));
	return result(eo ? HPDF_Page_Eofill(p->page) : HPDF_Page_Fill(p->page));
}

int PXC_StrokePath(int page, int close)
{
	PAGE_OR_FAIL;
	if (!p->n) return ERR_ARG;
	if (close) CLOSE(p);
	emit(p);
	return result(HPDF_Page_Stroke(p->page));
}

/* ---- text ---- */

int PXC_AddFontA(int pdf, int weight, int italic, const char *face, int *font)
{
	static const char *names[] = { "Helvetica", "Helvetica-Oblique", "Helvetica-Bold", "Helvetica-BoldOblique",
		"Times-Roman", "Times-Italic", "Times-Bold", "Times-BoldItalic",
		"Courier", "Courier-Oblique", "Courier-Bold", "Courier-BoldOblique" };
	doc_t *d = get_doc(pdf);
	int family = 0;
	HPDF_Font f;
	if (!d) return ERR_HANDLE;
	if (!font || nfonts == 64) return ERR_ARG;
	if (face && strstr(face, "Times")) family = 4;
	else if (face && strstr(face, "Courier")) family = 8;
	if (!(f = HPDF_GetFont(d->pdf, names[family + (weight >= 600 ? 2 : 0) + (italic ? 1 : 0)], "WinAnsiEncoding")))
		return result(d->error);
	fonts[nfonts] = f;
	*font = ++nfonts;
	return 0;
}

int PXC_SetCurrentFont(int page, int font, double size)
{
	PAGE_OR_FAIL;
	if (font < 1 || font > nfonts) return ERR_HANDLE;
	return result(HPDF_Page_SetFontAndSize(p->page, fonts[font - 1], size));
}

int PXC_GetTextWidthA(int page, const char *text, double *width)
{
	PAGE_OR_FAIL;
	if (!width) return ERR_ARG;
	*width = HPDF_Page_TextWidth(p->page, text ? text : "");
	return 0;
}

int PXC_TextOutA(int page, const point_t *origin, const char *text)
{
	HPDF_STATUS st;
	PAGE_OR_FAIL;
	if (!origin) return ERR_ARG;
	HPDF_Page_GSave(p->page);
	HPDF_Page_SetRGBFill(p->page, 0, 0, 0);
	HPDF_Page_BeginText(p->page);
	st = HPDF_Page_TextOut(p->page, origin->x, origin->y, text ? text : "");
	HPDF_Page_EndText(p->page);
	HPDF_Page_GRestore(p->page);
	return result(st);
}

/* ---- outlines: kept as a tree and written out in order when the document is written ---- */

static int *link_of(doc_t *d, int parent) { return parent ? &d->outlines[parent - 2].first : &d->first_outline; }

intptr_t PXC_AddOutlineEntryW(int pdf, intptr_t parent, intptr_t after, int open, int pageNum, const char16_t *title,
	int dest, double left, double top, double right, double bottom, unsigned color, int style)
{
	doc_t *d = get_doc(pdf);
	outline_t *o;
	int *link, i, h, n;
	if (!d || d->noutlines == MAX_OUTLINES || parent < 0 || parent - 2 >= d->noutlines || parent == 1) return 0;
	h = d->noutlines + 2;
	o = &d->outlines[d->noutlines++];
	memset(o, 0, sizeof *o);
	for (n = 0; title && title[n]; n++);
	o->title = malloc(n + 1);
	for (i = 0; i < n; i++) o->title[i] = title[i] < 256 ? (char)title[i] : '?';
	o->title[n] = 0;
	o->parent = (int)parent;
	o->open = open;
	o->page = pageNum;
	o->dest = dest;
	o->l = left; o->t = top; o->r = right; o->b = bottom;
	o->color = color;
	o->style = style;
	/* After the named sibling, or last. */
	for (link = link_of(d, (int)parent); *link && *link != after; link = &d->outlines[*link - 2].next);
	if (*link) link = &d->outlines[*link - 2].next;
	o->next = *link;
	*link = h;
	return h;
}

static HPDF_STATUS write_outlines(doc_t *d, HPDF_Outline parent, int first)
{
	int h;
	HPDF_STATUS st = HPDF_OK;
	for (h = first; h && st == HPDF_OK; h = d->outlines[h - 2].next) {
		outline_t *o = &d->outlines[h - 2];
		HPDF_Outline ol = HPDF_CreateOutline(d->pdf, parent, o->title, NULL);
		HPDF_Array c;
		double r, g, b;
		if (!ol) return d->error;
		HPDF_Outline_SetOpened(ol, o->open);
		if (o->page >= 0 && o->page < d->npages) {
			HPDF_Destination dst = HPDF_Page_CreateDestination(d->pages[o->page]);
			if (o->dest == 1) HPDF_Destination_SetFitR(dst, fmin(o->l, o->r), fmin(o->t, o->b), fmax(o->l, o->r), fmax(o->t, o->b));
			HPDF_Outline_SetDestination(ol, dst);
		}
		rgb(o->color, &r, &g, &b);
		c = HPDF_Array_New(ol->mmgr);
		HPDF_Array_AddReal(c, r);
		HPDF_Array_AddReal(c, g);
		HPDF_Array_AddReal(c, b);
		HPDF_Dict_Add(ol, "C", c);
		HPDF_Dict_AddNumber(ol, "F", (o->style & 2 ? 2 : 0) | (o->style & 1 ? 1 : 0));
		st = write_outlines(d, ol, o->first);
	}
	return st;
}

int PXC_WriteDocumentA(int pdf, const char *filename)
{
	doc_t *d = get_doc(pdf);
	char *path, *c;
	HPDF_STATUS st;
	if (!d) return ERR_HANDLE;
	if (!filename || !*filename) return ERR_ARG;
	path = strdup(filename);
	for (c = path; *c; c++) if (*c == '\\') *c = '/';
	st = write_outlines(d, NULL, d->first_outline);
	if (st == HPDF_OK) st = HPDF_SaveToFile(d->pdf, path);
	free(path);
	return result(st);
}

/* ---- images ---- */

/* From the gdi32 stand-in: the header, colour table and rows of a bitmap. */
int GetDIBits(int hdc, int hbm, unsigned start, unsigned lines, void *bits, void *bmi, unsigned usage);

#define MAX_IMAGES 256
static struct { int doc; HPDF_Image image; double w, h; } images[MAX_IMAGES];
static int nimages;

/* Reads the bitmap as a DIB and adds it as an RGB or grey image; its size in points follows
   the bitmap's resolution (72 dpi when it has none). */
int PXC_AddImageFromHBITMAP(int pdf, intptr_t hbitmap, intptr_t palette, int *image)
{
	doc_t *d = get_doc(pdf);
	uint8_t info[40 + 256 * 4], *bits, *raw;
	int w, h, bpp, stride, x, y, colors, gray = 1, i;
	double dpix, dpiy;
	HPDF_Image img;
	if (!d) return ERR_HANDLE;
	if (!image || nimages == MAX_IMAGES || !GetDIBits(0, (int)hbitmap, 0, 0, NULL, info, 0)) return ERR_ARG;
	w = *(int32_t *)(info + 4);
	h = *(int32_t *)(info + 8);
	bpp = *(int16_t *)(info + 14);
	if (w <= 0 || h == 0 || (bpp != 1 && bpp != 4 && bpp != 8 && bpp != 24 && bpp != 32)) return ERR_ARG;
	colors = bpp > 8 ? 0 : *(int32_t *)(info + 32) ? *(int32_t *)(info + 32) : 1 << bpp;
	for (i = 0; i < colors; i++)
		if (info[40 + 4 * i] != info[41 + 4 * i] || info[41 + 4 * i] != info[42 + 4 * i]) gray = 0;
	if (bpp > 8) gray = 0;
	stride = (w * bpp + 31) / 32 * 4;
	bits = malloc((size_t)stride * abs(h));
	GetDIBits(0, (int)hbitmap, 0, abs(h), bits, info, 0);
	raw = malloc((size_t)w * abs(h) * 3);
	for (y = 0; y < abs(h); y++) {
		/* Rows are stored bottom-up unless the height is negative. */
		const uint8_t *row = bits + (size_t)(h > 0 ? abs(h) - 1 - y : y) * stride;
		for (x = 0; x < w; x++) {
			uint8_t *out = raw + ((size_t)y * w + x) * (gray ? 1 : 3);
			if (bpp >= 24) {
				out[0] = row[x * bpp / 8 + 2];
				out[1] = row[x * bpp / 8 + 1];
				out[2] = row[x * bpp / 8];
			} else {
				int v = bpp == 8 ? row[x] : bpp == 4 ? row[x / 2] >> (x % 2 ? 0 : 4) & 15 : row[x / 8] >> (7 - x % 8) & 1;
				const uint8_t *c = info + 40 + 4 * v;
				out[0] = c[2];
				if (!gray) { out[1] = c[1]; out[2] = c[0]; }
			}
		}
	}
	img = HPDF_LoadRawImageFromMem(d->pdf, raw, w, abs(h), gray ? HPDF_CS_DEVICE_GRAY : HPDF_CS_DEVICE_RGB, 8);
	free(bits);
	free(raw);
	if (!img) return result(d->error);
	dpix = *(int32_t *)(info + 24) * 0.0254;
	dpiy = *(int32_t *)(info + 28) * 0.0254;
	images[nimages].doc = pdf - 1;
	images[nimages].image = img;
	images[nimages].w = w * 72.0 / (dpix > 1 ? dpix : 72);
	images[nimages].h = abs(h) * 72.0 / (dpiy > 1 ? dpiy : 72);
	*image = ++nimages;
	return 0;
}

int PXC_GetImageDimension(int pdf, int image, double *width, double *height)
{
	if (!get_doc(pdf)) return ERR_HANDLE;
	if (image < 1 || image > nimages || images[image - 1].doc != pdf - 1 || !width || !height) return ERR_ARG;
	*width = images[image - 1].w;
	*height = images[image - 1].h;
	return 0;
}

/* (x, y) is the image's top-left corner. */
int PXC_PlaceImage(int page, int image, double x, double y, double w, double h)
{
	PAGE_OR_FAIL;
	if (image < 1 || image > nimages || images[image - 1].doc != p->doc) return ERR_ARG;
	return result(HPDF_Page_DrawImage(p->page, images[image - 1].image, x, y - h, w, h));
}
