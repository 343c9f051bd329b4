/* Stand-in for the Windows GDI (gdi32), the part frmChild's save uses: device contexts are
   accepted, and a device-dependent bitmap made from a DIB is kept under a small handle, so that
   GetDIBits (which the pdfxc stand-in calls) gives it back as a DIB. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

typedef struct { uint8_t *header; int header_size; uint8_t *bits; int bits_size; } bitmap_t;

#define MAX_BITMAPS 64
static bitmap_t bitmaps[MAX_BITMAPS];

int CreateCompatibleDC(int hdc) { return 2; }
int DeleteDC(int hdc) { return hdc != 0; }
/* Returns the object that was selected before: none here. */
int SelectObject(int hdc, int obj) { return 0; }

/* lpbmi is a BITMAPINFO: the header and its colour table; init 4 (CBM_INIT) copies the bits. */
int CreateDIBitmap(int hdc, const uint8_t *lpbmih, int init, const uint8_t *bits, const uint8_t *lpbmi, int usage)
{
	int i, w, h, bpp, colors, stride;
	if (!lpbmih) return 0;
	for (i = 0; i < MAX_BITMAPS && bitmaps[i].header; i++);
	if (i == MAX_BITMAPS) return 0;
	w = *(const int32_t *)(lpbmih + 4);
	h = abs(*(const int32_t *)(lpbmih + 8));
	bpp = *(const int16_t *)(lpbmih + 14);
	colors = bpp > 8 ? 0 : *(const int32_t *)(lpbmih + 32) ? *(const int32_t *)(lpbmih + 32) : 1 << bpp;
	stride = (w * bpp + 31) / 32 * 4;
	bitmaps[i].header_size = *(const int32_t *)lpbmih + 4 * colors;
	bitmaps[i].header = malloc(bitmaps[i].header_size);
	memcpy(bitmaps[i].header, lpbmi ? lpbmi : lpbmih, bitmaps[i].header_size);
	bitmaps[i].bits_size = stride * h;
	bitmaps[i].bits = calloc(1, bitmaps[i].bits_size);
	if ((init & 4) && bits) memcpy(bitmaps[i].bits, bits, bitmaps[i].bits_size);
	return i + 1;
}

int DeleteObject(int obj)
{
	bitmap_t *b = obj > 0 && obj <= MAX_BITMAPS ? &bitmaps[obj - 1] : NULL;
	if (!b || !b->header) return 0;
	free(b->header);
	free(b->bits);
	memset(b, 0, sizeof *b);
	return 1;
}

/* With no bits buffer, fills bmi with the header and colour table; else copies the rows. */
int GetDIBits(int hdc, int hbm, unsigned start, unsigned lines, void *bits, void *bmi, unsigned usage)
{
	bitmap_t *b = hbm > 0 && hbm <= MAX_BITMAPS ? &bitmaps[hbm - 1] : NULL;
	if (!b || !b->header || !bmi) return 0;
	memcpy(bmi, b->header, b->header_size);
	if (bits) memcpy(bits, b->bits, b->bits_size);
	return abs(*(int32_t *)(b->header + 8));
}
