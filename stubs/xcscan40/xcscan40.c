/* Stand-in for the xcscan40 scanning library, a device: no scanner can be had here. It offers
   two synthetic scanners, seen through WIA as devices and through TWAIN as sources, each with
   the settings a real one has (resolution, scan area, colour mode, bit depth, brightness,
   contrast, feeder). A transfer generates one page, a test pattern with the scanner's name and
   resolution drawn in, as a packed DIB: the progress callback gets rising fractions, the data
   callback the page, then a call with no data. Objects are small integer handles. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <uchar.h>

#define WIA_OK 0
#define WIA_ERR (-1)
#define WIA_ERR_NO_DEV_ITEM (-3)
#define WIA_ERR_INVALID_ARG (-4)

enum { PT_BW = 0, PT_GRAY = 1, PT_RGB = 2 };	/* TWAIN pixel types */

typedef struct {
	const char *name, *id;
	int optical;	/* dpi */
	double width, height;	/* inches */
	int feeder;
} model_t;

static const model_t models[2] = {
	{ "Synthetic Flatbed A4", "SYNTH-0001", 600, 8.27, 11.69, 0 },
	{ "Synthetic Feeder Letter", "SYNTH-0002", 300, 8.5, 11.0, 1 },
};

typedef struct {
	int used, twain, device, open, enabled;
	int xres, yres, pixeltype, bitdepth, feeder_on;
	double left, top, right, bottom;	/* inches */
	double brightness, contrast;	/* -1000..1000 */
} scanner_t;

#define MAX_OBJECTS 16
static scanner_t objects[MAX_OBJECTS];

static scanner_t *get(int h) { return h > 0 && h <= MAX_OBJECTS && objects[h - 1].used ? &objects[h - 1] : NULL; }

static void select_device(scanner_t *s, int device)
{
	s->device = device;
	s->xres = s->yres = 100;
	s->pixeltype = PT_RGB;
	s->bitdepth = 24;
	s->left = s->top = 0;
	s->right = models[device].width;
	s->bottom = models[device].height;
	s->brightness = s->contrast = 0;
	s->feeder_on = 0;
}

static int create(int twain)
{
	int i;
	for (i = 0; i < MAX_OBJECTS; i++)
		if (!objects[i].used) {
			memset(&objects[i], 0, sizeof objects[i]);
			objects[i].used = 1;
			objects[i].twain = twain;
			objects[i].device = -1;
			return i + 1;
		}
	return 0;
}

/* ---- the page ---- */

/* 5x7 glyphs, one byte per row, bit 4 leftmost: space, digits, '-', '.', then A-Z. */
static const char glyph_chars[] = " 0123456789-.ABCDEFGHIJKLMNOPQRSTUVWXYZ";
static const uint8_t glyphs[][7] = {
	{0,0,0,0,0,0,0}, {14,17,19,21,25,17,14}, {4,12,4,4,4,4,14}, {14,17,1,2,4,8,31}, {31,2,4,2,1,17,14},
	{2,6,10,18,31,2,2}, {31,16,30,1,1,17,14}, {6,8,16,30,17,17,14}, {31,1,2,4,8,8,8}, {14,17,17,14,17,17,14},
	{14,17,17,15,1,2,12}, {0,0,0,31,0,0,0}, {0,0,0,0,0,12,12}, {14,17,17,31,17,17,17}, {30,17,17,30,17,17,30},
	{14,17,16,16,16,17,14}, {28,18,17,17,17,18,28}, {31,16,16,30,16,16,31}, {31,16,16,30,16,16,16},
	{14,17,16,23,17,17,15}, {17,17,17,31,17,17,17}, {14,4,4,4,4,4,14}, {7,2,2,2,2,18,12}, {17,18,20,24,20,18,17},
	{16,16,16,16,16,16,31}, {17,27,21,21,17,17,17}, {17,17,25,21,19,17,17}, {14,17,17,17,17,17,14},
	{30,17,17,30,16,16,16}, {14,17,17,17,21,18,13}, {30,17,17,30,20,18,17}, {15,16,16,14,1,1,30},
	{31,4,4,4,4,4,4}, {17,17,17,17,17,17,14}, {17,17,17,17,17,10,4}, {17,17,17,21,21,21,10}, {17,17,10,4,10,17,17},
	{17,17,10,4,4,4,4}, {31,1,2,4,8,16,31},
};

/* Is pixel (x, y) (top-down) of text drawn at (x0, y0) with the given scale ink? */
static int ink(const char *text, int x0, int y0, int scale, int x, int y)
{
	int i, col, row;
	if (y < y0 || y >= y0 + 7 * scale || x < x0) return 0;
	i = (x - x0) / (6 * scale);
	if (i >= (int)strlen(text)) return 0;
	col = (x - x0) / scale % 6;
	row = (y - y0) / scale;
	if (col == 5) return 0;
	{
		const char *g = strchr(glyph_chars, text[i] >= 'a' && text[i] <= 'z' ? text[i] - 32 : text[i]);
		return g && (glyphs[g - glyph_chars][row] >> (4 - col) & 1);
	}
}

/* The test pattern as a packed DIB (header, palette, bottom-up rows); *size gets its length.
   Colour pages come as 32-bit pixels (blue, green, red, and 255 in the unused byte, which
   Mono's GDI+ would otherwise take for full transparency), grey as 8-bit with a grey colour
   table, black and white as 1-bit. */
static uint8_t *make_page(const scanner_t *s, int *size)
{
	const model_t *m = &models[s->device];
	int w = (int)((s->right - s->left) * s->xres + 0.5), h = (int)((s->bottom - s->top) * s->yres + 0.5);
	int bpp = s->pixeltype == PT_BW ? 1 : s->pixeltype == PT_GRAY ? 8 : 32;
	int colors = bpp == 32 ? 0 : 1 << bpp;
	int stride = (w * bpp + 31) / 32 * 4, x, y, i, scale = s->yres / 50 > 1 ? s->yres / 50 : 1;
	int offset = 40 + 4 * colors;
	char line2[32];
	uint8_t *dib;
	double k = (s->contrast + 1000) / 1000.0, b = s->brightness * 255 / 1000.0;
	if (w < 1 || h < 1) return NULL;
	dib = calloc(1, offset + (size_t)stride * h);
	*size = offset + stride * h;
	*(int32_t *)(dib + 0) = 40;
	*(int32_t *)(dib + 4) = w;
	*(int32_t *)(dib + 8) = h;
	*(int16_t *)(dib + 12) = 1;
	*(int16_t *)(dib + 14) = (int16_t)bpp;
	*(int32_t *)(dib + 20) = stride * h;
	*(int32_t *)(dib + 24) = (int32_t)(s->xres / 0.0254 + 0.5);
	*(int32_t *)(dib + 28) = (int32_t)(s->yres / 0.0254 + 0.5);
	*(int32_t *)(dib + 32) = colors;
	for (i = 0; i < colors; i++) {
		uint8_t v = (uint8_t)(i * 255 / (colors - 1));
		dib[40 + 4 * i] = dib[41 + 4 * i] = dib[42 + 4 * i] = v;
	}
	snprintf(line2, sizeof line2, "%d DPI", s->xres);
	for (y = 0; y < h; y++) {
		uint8_t *row = dib + offset + (size_t)(h - 1 - y) * stride;
		for (x = 0; x < w; x++) {
			/* White paper, a frame, a band of colour across the middle, the text in black. */
			double rgb[3] = { 255, 255, 255 };
			if (x < scale || y < scale || x >= w - scale || y >= h - scale ||
				ink(m->name, 10 * scale, 10 * scale, scale, x, y) || ink(line2, 10 * scale, 20 * scale, scale, x, y))
				rgb[0] = rgb[1] = rgb[2] = 0;
			else if (y > h / 2 && y < h / 2 + h / 8) {
				rgb[0] = 255.0 * x / w;
				rgb[1] = 128;
				rgb[2] = 255 - 255.0 * x / w;
			}
			for (i = 0; i < 3; i++) {
				rgb[i] = (rgb[i] - 128) * k + 128 + b;
				rgb[i] = rgb[i] < 0 ? 0 : rgb[i] > 255 ? 255 : rgb[i];
			}
			if (bpp == 32) {
				row[4 * x] = (uint8_t)rgb[2];
				row[4 * x + 1] = (uint8_t)rgb[1];
				row[4 * x + 2] = (uint8_t)rgb[0];
				row[4 * x + 3] = 255;
			} else {
				double gray = 0.299 * rgb[0] + 0.587 * rgb[1] + 0.114 * rgb[2];
				if (bpp == 8) row[x] = (uint8_t)gray;
				else if (gray >= 128) row[x / 8] |= (uint8_t)(0x80 >> (x % 8));
			}
		}
	}
	return dib;
}

typedef void (*data_fn)(int user, void *data, int size);
typedef int (*progress_fn)(int user, float fraction);

static int transfer(scanner_t *s, data_fn data, int user, int max_count, progress_fn progress, int puser)
{
	int i, size = 0;
	uint8_t *page;
	if (!data) return WIA_ERR_INVALID_ARG;
	if (s->device < 0) return WIA_ERR_NO_DEV_ITEM;
	if (!(page = make_page(s, &size))) return WIA_ERR_INVALID_ARG;
	for (i = 1; i <= 10 && progress; i++) progress(puser, i / 10.0f);
	if (max_count != 0) data(user, page, size);
	data(user, NULL, 0);
	free(page);
	return WIA_OK;
}

/* ---- WIA ---- */

typedef struct { char16_t *VendorDescription, *DeviceDescription; int DeviceType; char16_t *DeviceName, *DeviceID, *DriverVersion, *WIAVersion; } wia_info_t;
typedef struct { int XRes, YRes, XPos, YPos, Width, Height; } wia_geometry_t;
typedef struct { int Capabilities, Status, Capacity; } wia_handling_t;

#define WIA_OR_FAIL scanner_t *s = get(obj); if (!s || s->twain) return WIA_ERR
#define DEVICE_OR_FAIL WIA_OR_FAIL; if (s->device < 0) return WIA_ERR_NO_DEV_ITEM

/* A malloc'd UTF-16 copy: the marshaller frees the strings of the structures it reads back. */
static char16_t *wide(const char *s)
{
	size_t i, n = strlen(s);
	char16_t *w = malloc((n + 1) * sizeof(char16_t));
	for (i = 0; i <= n; i++) w[i] = (unsigned char)s[i];
	return w;
}

static void fill_info(wia_info_t *info, int device)
{
	info->VendorDescription = wide("Synthetic Devices");
	info->DeviceDescription = wide(models[device].name);
	info->DeviceType = 1;
	info->DeviceName = wide(models[device].name);
	info->DeviceID = wide(models[device].id);
	info->DriverVersion = wide("1.0");
	info->WIAVersion = wide("2.0");
}

int SXC_CreateWiaObject(const char *key, const char *code) { return create(0); }
int SXC_DeleteWiaObject(int obj) { WIA_OR_FAIL; s->used = 0; return WIA_OK; }
int SXC_CreateWIAManager(int obj) { WIA_OR_FAIL; return WIA_OK; }
/* The device's own selection window is not shown: the first device is taken. */
int SXC_WIASelectDeviceGUI(int obj, void *parent) { WIA_OR_FAIL; select_device(s, 0); return WIA_OK; }

int SXC_WIASelectDeviceByID2(int obj, const char *id)
{
	int i;
	WIA_OR_FAIL;
	for (i = 0; i < 2; i++)
		if (id && strcmp(id, models[i].id) == 0) {
			select_device(s, i);
			return WIA_OK;
		}
	return WIA_ERR_INVALID_ARG;
}

int SXC_WIAGetDeviceNumber(int obj, int *count) { WIA_OR_FAIL; *count = 2; return WIA_OK; }
int SXC_WIAGetDeviceInfo(int obj, wia_info_t *info) { DEVICE_OR_FAIL; fill_info(info, s->device); return WIA_OK; }

int SXC_WIAGetAllDevices(int obj, wia_info_t *info, int count)
{
	int i;
	WIA_OR_FAIL;
	if (!info || count < 0) return WIA_ERR_INVALID_ARG;
	for (i = 0; i < count && i < 2; i++) fill_info(&info[i], i);
	return WIA_OK;
}

int SXC_WIASetColorMode(int obj, int mode)
{
	DEVICE_OR_FAIL;
	if (mode < PT_BW || mode > PT_RGB) return WIA_ERR_INVALID_ARG;
	s->pixeltype = mode;
	s->bitdepth = mode == PT_BW ? 1 : mode == PT_GRAY ? 8 : 24;
	return WIA_OK;
}

int SXC_WIADoTransfer(int obj, data_fn data, int user, int max_count, progress_fn progress, int puser)
{
	WIA_OR_FAIL;
	return transfer(s, data, user, max_count, progress, puser);
}

/* The device's own transfer window is not shown. */
int SXC_WIADoTransferGUI(int obj, data_fn data, int user, int max_count, progress_fn progress, int puser)
{
	return SXC_WIADoTransfer(obj, data, user, max_count, progress, puser);
}

int SXC_WIAGetMinMax_XRes(int obj, int *min, int *max) { DEVICE_OR_FAIL; *min = 50; *max = models[s->device].optical; return WIA_OK; }
int SXC_WIAGetMinMax_YRes(int obj, int *min, int *max) { return SXC_WIAGetMinMax_XRes(obj, min, max); }
int SXC_WIAGetCurXYRes(int obj, int *x, int *y) { DEVICE_OR_FAIL; *x = s->xres; *y = s->yres; return WIA_OK; }

int SXC_WIASetCurXYRes(int obj, int x, int y)
{
	DEVICE_OR_FAIL;
	if (x < 50 || y < 50 || x > models[s->device].optical || y > models[s->device].optical) return WIA_ERR_INVALID_ARG;
	s->xres = x;
	s->yres = y;
	return WIA_OK;
}

int SXC_WIAGetOpticalXRes(int obj, int *x) { DEVICE_OR_FAIL; *x = models[s->device].optical; return WIA_OK; }
int SXC_WIAGetOpticalYRes(int obj, int *y) { return SXC_WIAGetOpticalXRes(obj, y); }

/* In thousandths of an inch, as WIA gives the bed size. */
int SXC_WIAGetMaxWH(int obj, int *w, int *h)
{
	DEVICE_OR_FAIL;
	*w = (int)(models[s->device].width * 1000);
	*h = (int)(models[s->device].height * 1000);
	return WIA_OK;
}

int SXC_WIAGetHandlingInfo(int obj, wia_handling_t *info)
{
	DEVICE_OR_FAIL;
	info->Capabilities = models[s->device].feeder ? 3 : 2;	/* 1 feeder, 2 flatbed */
	info->Status = s->feeder_on ? 1 : 2;
	info->Capacity = models[s->device].feeder ? 50 : 1;
	return WIA_OK;
}

int SXC_WIASelectHandler(int obj, int mode)
{
	DEVICE_OR_FAIL;
	if (mode == 1 && !models[s->device].feeder) return WIA_ERR_INVALID_ARG;
	s->feeder_on = mode == 1;
	return WIA_OK;
}

/* Position and size in pixels at the given resolution. */
int SXC_WIASetScanGeometry(int obj, const wia_geometry_t *g)
{
	DEVICE_OR_FAIL;
	if (!g || SXC_WIASetCurXYRes(obj, g->XRes, g->YRes) != WIA_OK || g->Width <= 0 || g->Height <= 0) return WIA_ERR_INVALID_ARG;
	s->left = (double)g->XPos / g->XRes;
	s->top = (double)g->YPos / g->YRes;
	s->right = s->left + (double)g->Width / g->XRes;
	s->bottom = s->top + (double)g->Height / g->YRes;
	return WIA_OK;
}

/* ---- TWAIN ---- */

/* Capabilities, with the TWAIN specification's numbers. */
#define CAP_FEEDERENABLED 0x1002
#define ICAP_PIXELTYPE 0x0101
#define ICAP_UNITS 0x0102
#define ICAP_BRIGHTNESS 0x1101
#define ICAP_CONTRAST 0x1103
#define ICAP_PHYSICALWIDTH 0x1111
#define ICAP_PHYSICALHEIGHT 0x1112
#define ICAP_XRESOLUTION 0x1118
#define ICAP_YRESOLUTION 0x1119
#define ICAP_BITDEPTH 0x112B
#define ICAP_XNATIVERESOLUTION 0x1146
#define ICAP_YNATIVERESOLUTION 0x1147

#define TW_ERR (-1)
#define TW_ERR_NO_SOURCE (-2)
#define TW_ERR_NOT_SUPPORTED (-3)
#define TW_ERR_BAD_VALUE (-4)

typedef struct { float Left, Top, Right, Bottom; } tw_frame_t;

static const int depths[] = { 1, 2, 4, 8, 16, 24, 32 };

#define TWAIN_OR_FAIL scanner_t *s = get(obj); if (!s || !s->twain) return TW_ERR
#define SOURCE_OR_FAIL TWAIN_OR_FAIL; if (s->device < 0) return TW_ERR_NO_SOURCE

int SXC_CreateTwainObject(const char *key, const char *code) { return create(1); }
int SXC_DeleteTwainObject(int obj) { TWAIN_OR_FAIL; s->used = 0; return 0; }
int SXC_TwainSelectDefaultSource(int obj) { TWAIN_OR_FAIL; select_device(s, 0); return 0; }
/* The source manager's selection window is not shown: the default source is taken. */
int SXC_TwainSelectSourceGUI(int obj, void *parent) { return SXC_TwainSelectDefaultSource(obj); }
int SXC_TwainGetSourcesNumber(int obj, int *count) { TWAIN_OR_FAIL; *count = 2; return 0; }

int SXC_TwainGetSourceName(int obj, int index, char *name, int maxlen)
{
	TWAIN_OR_FAIL;
	if (index < 0 || index > 1 || !name || maxlen < 1) return TW_ERR_BAD_VALUE;
	snprintf(name, maxlen, "%s", models[index].name);
	return 0;
}

int SXC_TwainSelectSourceByName(int obj, const char *name)
{
	int i;
	TWAIN_OR_FAIL;
	for (i = 0; i < 2; i++)
		if (name && strcmp(name, models[i].name) == 0) {
			select_device(s, i);
			return 0;
		}
	return TW_ERR_BAD_VALUE;
}

int SXC_TwainOpenSource(int obj) { SOURCE_OR_FAIL; s->open = 1; return 0; }
int SXC_TwainCloseSource(int obj) { SOURCE_OR_FAIL; s->open = 0; return 0; }

int SXC_TwainGetStatus(int obj, int *open, int *selected, int *enabled)
{
	TWAIN_OR_FAIL;
	*open = s->open;
	*selected = s->device >= 0;
	*enabled = s->enabled;
	return 0;
}

/* Opens the source if it is not open yet; the source is enabled while it transfers. */
int SXC_TwainDoTransfer(int obj, data_fn data, int user, int max_count, progress_fn progress, int puser)
{
	int ret;
	SOURCE_OR_FAIL;
	s->open = 1;
	s->enabled = 1;
	ret = transfer(s, data, user, max_count, progress, puser);
	s->enabled = 0;
	return ret;
}

/* The source's own window is not shown. */
int SXC_TwainDoTransferGUI(int obj, data_fn data, int user, int max_count, progress_fn progress, int puser)
{
	return SXC_TwainDoTransfer(obj, data, user, max_count, progress, puser);
}

/* A capability with a list of values: bit i of *mask says that value i is supported, where the
   values are the TWAIN units and pixel types, and for the bit depth 1, 2, 4, 8, 16, 24, 32. */
int SXC_TwainGetCapEnum(int obj, int cap, int *mask, int *current, int *def)
{
	int i;
	SOURCE_OR_FAIL;
	switch (cap) {
	case ICAP_UNITS: *mask = 1; *current = *def = 0; return 0;	/* inches */
	case ICAP_PIXELTYPE: *mask = 7; *current = s->pixeltype; *def = PT_RGB; return 0;
	case ICAP_BITDEPTH:
		*mask = s->pixeltype == PT_BW ? 1 : s->pixeltype == PT_GRAY ? 8 : 32;
		for (i = 0; depths[i] != s->bitdepth; i++);
		*current = *def = i;
		return 0;
	}
	return TW_ERR_NOT_SUPPORTED;
}

/* A capability with a range of values. */
int SXC_TwainGetCapRange(int obj, int cap, float *min, float *max, float *step, float *def, float *current)
{
	const model_t *m;
	SOURCE_OR_FAIL;
	m = &models[s->device];
	*step = 1;
	switch (cap) {
	case ICAP_XRESOLUTION: case ICAP_YRESOLUTION:
		*min = 50; *max = (float)m->optical; *def = 100; *current = (float)(cap == ICAP_XRESOLUTION ? s->xres : s->yres); return 0;
	case ICAP_XNATIVERESOLUTION: case ICAP_YNATIVERESOLUTION:
		*min = *max = *def = *current = (float)m->optical; return 0;
	case ICAP_PHYSICALWIDTH: *min = *max = *def = *current = (float)m->width; return 0;
	case ICAP_PHYSICALHEIGHT: *min = *max = *def = *current = (float)m->height; return 0;
	case ICAP_BRIGHTNESS: case ICAP_CONTRAST:
		*min = -1000; *max = 1000; *def = 0; *current = (float)(cap == ICAP_BRIGHTNESS ? s->brightness : s->contrast); return 0;
	case CAP_FEEDERENABLED:
		if (!m->feeder) return TW_ERR_NOT_SUPPORTED;
		*min = 0; *max = 1; *def = 0; *current = (float)s->feeder_on; return 0;
	}
	return TW_ERR_NOT_SUPPORTED;
}

/* Sets a capability: a value of the range, or the index of a listed value. */
int SXC_TwainSetCap(int obj, int cap, float value)
{
	float min, max, step, def, cur;
	int mask, icur, idef, i = (int)value;
	SOURCE_OR_FAIL;
	if (SXC_TwainGetCapEnum(obj, cap, &mask, &icur, &idef) == 0) {
		if (cap == ICAP_PIXELTYPE && i >= PT_BW && i <= PT_RGB) {
			s->pixeltype = i;
			s->bitdepth = i == PT_BW ? 1 : i == PT_GRAY ? 8 : 24;
			return 0;
		}
		if (cap == ICAP_BITDEPTH && i >= 0 && i < 7 && (mask >> i & 1)) return 0;
		if (cap == ICAP_UNITS && i == 0) return 0;
		return TW_ERR_BAD_VALUE;
	}
	if (SXC_TwainGetCapRange(obj, cap, &min, &max, &step, &def, &cur) != 0) return TW_ERR_NOT_SUPPORTED;
	if (value < min || value > max || min == max) return TW_ERR_BAD_VALUE;
	switch (cap) {
	case ICAP_XRESOLUTION: s->xres = i; break;
	case ICAP_YRESOLUTION: s->yres = i; break;
	case ICAP_BRIGHTNESS: s->brightness = value; break;
	case ICAP_CONTRAST: s->contrast = value; break;
	case CAP_FEEDERENABLED: s->feeder_on = i; break;
	}
	return 0;
}

/* The scan area, in inches. */
int SXC_TwainGetLayout(int obj, tw_frame_t *f)
{
	SOURCE_OR_FAIL;
	f->Left = (float)s->left; f->Top = (float)s->top; f->Right = (float)s->right; f->Bottom = (float)s->bottom;
	return 0;
}

int SXC_TwainSetLayout(int obj, const tw_frame_t *f)
{
	SOURCE_OR_FAIL;
	if (!f || f->Left < 0 || f->Top < 0 || f->Right <= f->Left || f->Bottom <= f->Top ||
		f->Right > models[s->device].width + 0.001 || f->Bottom > models[s->device].height + 0.001) return TW_ERR_BAD_VALUE;
	s->left = f->Left; s->top = f->Top; s->right = f->Right; s->bottom = f->Bottom;
	return 0;
}
