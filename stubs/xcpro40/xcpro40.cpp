/* Stand-in for the xcpro40 PDF library, written from the declarations in
   006_XcPro40Demo/src/XCPro40_Defs.vb (and 007's XCPro_Defs.cs). It hands the work on to qpdf:
   reading and writing documents, copying and removing pages, page boxes and rotation, document
   info, the PDF version, the optimisations, bookmarks and watermarks; ImageMagick saves the
   images of a page and draws image watermarks; poppler extracts the text; OpenSSL signs. The same library,
   loaded as ixclib30, serves the IMG_* calls of the second image engine on the pages it hands
   out. Handles are small integers; failures return a negative code that
   PXCp_Err_FormatErrorCode describes. */
#define POINTERHOLDER_TRANSITION 4
#include <qpdf/QPDF.hh>
#include <qpdf/QPDFWriter.hh>
#include <qpdf/QPDFPageDocumentHelper.hh>
#include <qpdf/QPDFPageObjectHelper.hh>
#include <qpdf/QUtil.hh>
#include <poppler-document.h>
#include <poppler-page.h>
#include <Magick++.h>
#include <cmath>
#include <unistd.h>
#include <openssl/err.h>
#include <openssl/pkcs12.h>
#include <openssl/pkcs7.h>
#include <cstdio>
#include <cstring>
#include <map>
#include <memory>
#include <string>
#include <vector>

#define EXPORT extern "C" __attribute__((visibility("default")))

enum {
	ERR_HANDLE = (int)0x82000001, ERR_ARG = (int)0x82000002, ERR_PAGE = (int)0x82000003,
	ERR_READ = (int)0x82000004, ERR_WRITE = (int)0x82000005, ERR_PDF = (int)0x82000006,
	ERR_NO_ITEM = (int)0x82000007, ERR_IMAGE = (int)0x82000008, ERR_CERT = (int)0x82000009, ERR_SIGN = (int)0x8200000A, ERR_NO_BOX = (int)0x820F2716
};

namespace {

struct Doc {
	std::shared_ptr<QPDF> pdf;
	std::vector<std::shared_ptr<QPDF>> sources;	// documents whose pages were copied in
	std::string version;	// forced on write when set
	bool compress = false;
	std::vector<QPDFObjectHandle> objects;	// bookmarks and images handed out, by handle - 1
	std::u16string url;	// the last URL a bookmark reported
};

/* Images handed to the second engine: pages, and documents made of pages. */
std::map<int, Magick::Image> &img_pages = *new std::map<int, Magick::Image>;
std::map<int, std::vector<int>> &img_docs = *new std::map<int, std::vector<int>>;
int next_image = 1;

/* Never destroyed: qpdf may be torn down first when the process exits. */
std::map<int, Doc> &docs = *new std::map<int, Doc>;
int next_handle = 1;
int last_code;
std::string last_detail;

int fail(int code, const std::string &detail = "")
{
	last_code = code;
	last_detail = detail;
	return code;
}

Doc *get(int h)
{
	auto it = docs.find(h);
	return it == docs.end() ? nullptr : &it->second;
}

std::string utf8(const char16_t *s)
{
	std::u16string w;
	for (; s && *s; s++) w += *s;
	std::string out;
	for (size_t i = 0; i < w.size(); i++) {
		unsigned long c = w[i];
		if (c >= 0xD800 && c < 0xDC00 && i + 1 < w.size()) c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
		out += QUtil::toUTF8(c);
	}
	for (auto &ch : out) if (ch == '\\') ch = '/';
	return out;
}

std::u16string utf16(const std::string &s)
{
	std::u16string out;
	for (size_t i = 0; i < s.size();) {
		unsigned char c = s[i];
		unsigned long cp = c;
		int n = c < 0x80 ? 1 : c < 0xE0 ? 2 : c < 0xF0 ? 3 : 4;
		if (n > 1) cp = c & (0x3F >> (n - 1));
		for (int k = 1; k < n && i + k < s.size(); k++) cp = (cp << 6) | (s[i + k] & 0x3F);
		i += n;
		if (cp >= 0x10000) {
			cp -= 0x10000;
			out += (char16_t)(0xD800 + (cp >> 10));
			out += (char16_t)(0xDC00 + (cp & 0x3FF));
		} else
			out += (char16_t)cp;
	}
	return out;
}

std::vector<QPDFPageObjectHelper> pages(Doc *d) { return QPDFPageDocumentHelper(*d->pdf).getAllPages(); }

/* Runs f, turning a qpdf exception into a failure code. */
template <class F> int guard(int code, F f)
{
	try {
		return f();
	} catch (std::exception &e) {
		return fail(code, e.what());
	}
}

#define DOC_OR_FAIL Doc *d = get(pdf); if (!d) return fail(ERR_HANDLE)
#define PAGE_OR_FAIL(p) if ((p) < 0 || (p) >= (int)pages(d).size()) return fail(ERR_PAGE, std::to_string((p) + 1))

const char *box_keys[] = { "/MediaBox", "/CropBox", "/BleedBox", "/TrimBox", "/ArtBox" };
const char *info_keys[] = { "/Title", "/Author", "/Subject", "/Keywords", "/Creator", "/Producer" };

/* Copies text into a caller's buffer of *len characters, or only reports its length. */
int give_text(const std::u16string &text, char16_t *buf, int *len)
{
	if (!len) return fail(ERR_ARG);
	if (buf && *len > 0) memcpy(buf, text.data(), sizeof(char16_t) * std::min<size_t>(*len, text.size()));
	*len = (int)text.size();
	return 0;
}

}	// namespace

EXPORT int PXCp_Init(int *pdf, const char *key, const char *code)
{
	if (!pdf) return fail(ERR_ARG);
	Doc d;
	d.pdf = std::make_shared<QPDF>();
	d.pdf->emptyPDF();
	*pdf = next_handle++;
	docs[*pdf] = d;
	return 0;
}

EXPORT int PXCp_Delete(int pdf)
{
	return docs.erase(pdf) ? 0 : fail(ERR_HANDLE);
}

EXPORT int PXCp_ReadDocumentW(int pdf, const char16_t *name, int flags)
{
	DOC_OR_FAIL;
	std::string path = utf8(name);
	FILE *f = fopen(path.c_str(), "rb");
	if (!f) return fail(ERR_READ, path);
	fclose(f);
	return guard(ERR_PDF, [&] {
		auto q = std::make_shared<QPDF>();
		q->processFile(path.c_str());
		d->pdf = q;
		return 0;
	});
}

EXPORT int PXCp_WriteDocumentW(int pdf, const char16_t *name, int disposition, int flags)
{
	DOC_OR_FAIL;
	std::string path = utf8(name), tmp = path + ".tmp";
	/* Written beside the target, then moved over it: the target may be the file being read. */
	int ret = guard(ERR_WRITE, [&] {
		QPDFWriter w(*d->pdf, tmp.c_str());
		if (!d->version.empty()) w.forcePDFVersion(d->version);
		if (d->compress) {
			w.setStreamDataMode(qpdf_s_compress);
			w.setRecompressFlate(true);
			w.setObjectStreamMode(qpdf_o_generate);
		}
		w.write();
		return 0;
	});
	if (ret) return ret;
	if (rename(tmp.c_str(), path.c_str()) != 0) {
		remove(tmp.c_str());
		return fail(ERR_WRITE, path);
	}
	return 0;
}

EXPORT int PXCp_GetPagesCount(int pdf, int *count)
{
	DOC_OR_FAIL;
	if (!count) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] { *count = (int)pages(d).size(); return 0; });
}

struct PageRange { int StartPage, EndPage, InsertBefore; };

EXPORT int PXCp_InsertPagesTo(int src, int dst, const PageRange *ranges, int count, int flags)
{
	Doc *s = get(src), *d = get(dst);
	if (!s || !d) return fail(ERR_HANDLE);
	if (!ranges || count < 0) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		auto from = pages(s);
		QPDFPageDocumentHelper to(*d->pdf);
		for (int r = 0; r < count; r++) {
			const PageRange &pr = ranges[r];
			int n = (int)to.getAllPages().size();
			if (pr.StartPage < 0 || pr.EndPage >= (int)from.size() || pr.StartPage > pr.EndPage)
				return fail(ERR_PAGE, std::to_string(pr.EndPage + 1));
			if (pr.InsertBefore < -1 || pr.InsertBefore > n) return fail(ERR_PAGE, std::to_string(pr.InsertBefore + 1));
			for (int i = pr.StartPage; i <= pr.EndPage; i++) {
				int at = pr.InsertBefore < 0 ? -1 : pr.InsertBefore + (i - pr.StartPage);
				if (at < 0 || at >= (int)to.getAllPages().size())
					to.addPage(from[i], false);
				else
					to.addPageAt(from[i], true, to.getAllPages()[at]);
			}
		}
		/* Copied pages read their stream data from the source when written. */
		if (s->pdf != d->pdf) d->sources.push_back(s->pdf);
		return 0;
	});
}

EXPORT int PXCp_RemovePage(int pdf, int page)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	return guard(ERR_PDF, [&] { QPDFPageDocumentHelper(*d->pdf).removePage(pages(d)[page]); return 0; });
}

struct RectF { double left, top, right, bottom; };

EXPORT int PXCp_PageGetBox(int pdf, int page, int box, RectF *rect)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (box < 0 || box > 4 || !rect) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle a = pages(d)[page].getAttribute(box_keys[box], false);
		if (!a.isRectangle()) return box == 0 ? fail(ERR_PDF, "no /MediaBox") : ERR_NO_BOX;
		QPDFObjectHandle::Rectangle r = a.getArrayAsRectangle();
		rect->left = r.llx;
		rect->bottom = r.lly;
		rect->right = r.urx;
		rect->top = r.ury;
		return 0;
	});
}

EXPORT int PXCp_PageSetBox(int pdf, int page, int box, const RectF *rect)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (box < 0 || box > 4 || !rect) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle::Rectangle r(std::min(rect->left, rect->right), std::min(rect->top, rect->bottom),
			std::max(rect->left, rect->right), std::max(rect->top, rect->bottom));
		pages(d)[page].getObjectHandle().replaceKey(box_keys[box], QPDFObjectHandle::newFromRectangle(r));
		return 0;
	});
}

EXPORT int PXCp_PageGetRotate(int pdf, int page, int *angle)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (!angle) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle r = pages(d)[page].getAttribute("/Rotate", false);
		*angle = r.isInteger() ? ((r.getIntValueAsInt() % 360) + 360) % 360 : 0;
		return 0;
	});
}

EXPORT int PXCp_PageSetRotate(int pdf, int page, int angle)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (angle % 90) return fail(ERR_ARG, std::to_string(angle));
	return guard(ERR_PDF, [&] {
		pages(d)[page].getObjectHandle().replaceKey("/Rotate", QPDFObjectHandle::newInteger(((angle % 360) + 360) % 360));
		return 0;
	});
}

EXPORT int PXCp_GetDocumentInfoW(int pdf, int field, char16_t *buf, int *len)
{
	DOC_OR_FAIL;
	if (field < 0 || field > 5) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle info = d->pdf->getTrailer().getKey("/Info");
		std::string text;
		if (info.isDictionary() && info.getKey(info_keys[field]).isString()) text = info.getKey(info_keys[field]).getUTF8Value();
		return give_text(utf16(text), buf, len);
	});
}

/* Versions are 0x10 + the minor number: 1.0 to 1.7. */
EXPORT int PXCp_GetSpecVersion(int pdf, int *version)
{
	DOC_OR_FAIL;
	if (!version) return fail(ERR_ARG);
	std::string v = d->version.empty() ? d->pdf->getPDFVersion() : d->version;
	*version = 0x10 + (v.size() >= 3 ? v[2] - '0' : 0);
	return 0;
}

EXPORT int PXCp_SetSpecVersion(int pdf, int version)
{
	DOC_OR_FAIL;
	if (version < 0x10 || version > 0x17) return fail(ERR_ARG, std::to_string(version));
	d->version = "1." + std::to_string(version - 0x10);
	return 0;
}

/* Drops the fonts and other resources that no page content uses. */
EXPORT int PXCp_OptimizeFonts(int pdf, int flags)
{
	DOC_OR_FAIL;
	return guard(ERR_PDF, [&] { QPDFPageDocumentHelper(*d->pdf).removeUnreferencedResources(); return 0; });
}

EXPORT int PXCp_OptimizeRemoveNamedDests(int pdf)
{
	DOC_OR_FAIL;
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle root = d->pdf->getRoot();
		root.removeKey("/Dests");
		if (root.getKey("/Names").isDictionary()) root.getKey("/Names").removeKey("/Dests");
		return 0;
	});
}

EXPORT int PXCp_OptimizeStreamCompression(int pdf)
{
	DOC_OR_FAIL;
	d->compress = true;
	return 0;
}

EXPORT int PXCp_Err_FormatErrorCode(int code, char *buf, int maxlen)
{
	std::string text;
	switch (code) {
	case 0: return 0;
	case ERR_HANDLE: text = "Invalid document handle"; break;
	case ERR_ARG: text = "Invalid argument"; break;
	case ERR_PAGE: text = "Page number out of range"; break;
	case ERR_READ: text = "Cannot open the file"; break;
	case ERR_WRITE: text = "Cannot write the file"; break;
	case ERR_PDF: text = "Not a valid PDF file"; break;
	case ERR_NO_BOX: text = "The page has no such box"; break;
	case ERR_NO_ITEM: text = "No such item"; break;
	case ERR_IMAGE: text = "Cannot convert the image"; break;
	case ERR_CERT: text = "Cannot open the certificate (wrong password?)"; break;
	case ERR_SIGN: text = "Cannot sign the document"; break;
	default: text = "Unknown error " + std::to_string(code);
	}
	if (code == last_code && !last_detail.empty()) text += ": " + last_detail;
	if (buf && maxlen > 0) snprintf(buf, maxlen, "%s", text.c_str());
	return (int)text.size() + 1;
}

/* ---- bookmarks ---- */

namespace {

int handle_of(Doc *d, QPDFObjectHandle o)
{
	for (size_t i = 0; i < d->objects.size(); i++)
		if (d->objects[i].isSameObjectAs(o)) return (int)i + 1;
	d->objects.push_back(o);
	return (int)d->objects.size();
}

QPDFObjectHandle object_of(Doc *d, int h)
{
	return h > 0 && h <= (int)d->objects.size() ? d->objects[h - 1] : QPDFObjectHandle::newNull();
}

/* Sets /Count on each item below node from what is open; returns the visible descendants. */
int recount(QPDFObjectHandle node)
{
	int visible = 0;
	for (QPDFObjectHandle c = node.getKey("/First"); c.isDictionary(); c = c.getKey("/Next")) {
		bool open = !c.getKey("/Count").isInteger() || c.getKey("/Count").getIntValue() >= 0;
		int n = recount(c);
		if (n) c.replaceKey("/Count", QPDFObjectHandle::newInteger(open ? n : -n));
		else c.removeKey("/Count");
		visible += 1 + (open ? n : 0);
	}
	return visible;
}

void update_counts(Doc *d)
{
	QPDFObjectHandle root = d->pdf->getRoot().getKey("/Outlines");
	if (root.isDictionary()) root.replaceKey("/Count", QPDFObjectHandle::newInteger(recount(root)));
}

int page_index(Doc *d, QPDFObjectHandle page)
{
	auto all = pages(d);
	for (size_t i = 0; i < all.size(); i++)
		if (all[i].getObjectHandle().isSameObjectAs(page)) return (int)i;
	return -1;
}

}	// namespace

struct BMDestination { int DestType, Mask, PageNumber; double Left, Top, Right, Bottom, Zoom; char16_t *URL; int LengthOfURL; };
struct BMInfo { int cbSize, Mask; char16_t *TitleW; int LengthOfTitle, bOpen, Style, Color; BMDestination Destination; };

EXPORT int PXCp_GetRootBMItem(int pdf, int *item)
{
	DOC_OR_FAIL;
	if (!item) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle root = d->pdf->getRoot().getKey("/Outlines");
		if (!root.isDictionary()) {
			root = d->pdf->makeIndirectObject(QPDFObjectHandle::parse("<< /Type /Outlines /Count 0 >>"));
			d->pdf->getRoot().replaceKey("/Outlines", root);
		}
		*item = handle_of(d, root);
		return 0;
	});
}

/* pos: 4 the first child, 2 the next sibling. */
EXPORT int PXCp_BMGetItem(int pdf, int item, int pos, int *result)
{
	DOC_OR_FAIL;
	QPDFObjectHandle o = object_of(d, item);
	if (!o.isDictionary() || !result) return fail(ERR_HANDLE);
	QPDFObjectHandle r = o.getKey(pos == 4 ? "/First" : pos == 2 ? "/Next" : "/None");
	if (!r.isDictionary()) return ERR_NO_ITEM;
	*result = handle_of(d, r);
	return 0;
}

EXPORT int PXCp_BMGetItemInfo(int pdf, int item, BMInfo *info)
{
	DOC_OR_FAIL;
	QPDFObjectHandle o = object_of(d, item);
	if (!o.isDictionary() || !info) return fail(ERR_HANDLE);
	return guard(ERR_PDF, [&] {
		std::u16string title = o.getKey("/Title").isString() ? utf16(o.getKey("/Title").getUTF8Value()) : u"";
		if (info->TitleW && info->LengthOfTitle > 0) {
			size_t n = std::min<size_t>(info->LengthOfTitle, title.size());
			memcpy(info->TitleW, title.data(), n * sizeof(char16_t));
			info->TitleW[n] = 0;
		}
		info->LengthOfTitle = (int)title.size();
		info->bOpen = !o.getKey("/Count").isInteger() || o.getKey("/Count").getIntValue() >= 0;
		info->Style = o.getKey("/F").isInteger() ? o.getKey("/F").getIntValueAsInt() & 3 : 0;
		info->Color = 0;
		QPDFObjectHandle c = o.getKey("/C");
		if (c.isArray() && c.getArrayNItems() == 3)
			for (int i = 0; i < 3; i++) info->Color |= (int)std::lround(c.getArrayItem(i).getNumericValue() * 255) << (8 * i);
		BMDestination &dst = info->Destination;
		dst.DestType = 0;
		dst.PageNumber = -1;
		dst.Left = dst.Top = dst.Right = dst.Bottom = dst.Zoom = 0;
		dst.URL = nullptr;
		dst.LengthOfURL = 0;
		QPDFObjectHandle a = o.getKey("/A"), dest = o.getKey("/Dest");
		if (a.isDictionary() && a.getKey("/S").isNameAndEquals("/URI")) {
			d->url = utf16(a.getKey("/URI").getUTF8Value());
			dst.DestType = 1;
			dst.URL = &d->url[0];
			dst.LengthOfURL = (int)d->url.size();
		} else {
			if (a.isDictionary() && a.getKey("/S").isNameAndEquals("/GoTo")) dest = a.getKey("/D");
			if (dest.isArray() && dest.getArrayNItems() > 1) {
				dst.PageNumber = page_index(d, dest.getArrayItem(0));
				double v[4] = { 0, 0, 0, 0 };
				for (int i = 0; i < 4 && i + 2 < dest.getArrayNItems(); i++)
					if (dest.getArrayItem(i + 2).isNumber()) v[i] = dest.getArrayItem(i + 2).getNumericValue();
				if (dest.getArrayItem(1).isNameAndEquals("/FitR")) {
					dst.Left = v[0]; dst.Bottom = v[1]; dst.Right = v[2]; dst.Top = v[3];
				} else if (dest.getArrayItem(1).isNameAndEquals("/XYZ")) {
					dst.Left = v[0]; dst.Top = v[1]; dst.Zoom = v[2];
				}
			}
		}
		return 0;
	});
}

EXPORT int PXCp_BMSetItemInfo(int pdf, int item, const BMInfo *info)
{
	DOC_OR_FAIL;
	QPDFObjectHandle o = object_of(d, item);
	if (!o.isDictionary() || !info) return fail(ERR_HANDLE);
	return guard(ERR_PDF, [&] {
		std::u16string title(info->TitleW ? info->TitleW : u"", info->TitleW ? info->LengthOfTitle : 0);
		o.replaceKey("/Title", QPDFObjectHandle::newUnicodeString(utf8(title.c_str())));
		o.replaceKey("/F", QPDFObjectHandle::newInteger(info->Style & 3));
		o.replaceKey("/C", QPDFObjectHandle::parse("[" + std::to_string((info->Color & 255) / 255.0) + " " +
			std::to_string((info->Color >> 8 & 255) / 255.0) + " " + std::to_string((info->Color >> 16 & 255) / 255.0) + "]"));
		o.replaceKey("/Count", QPDFObjectHandle::newInteger(info->bOpen ? 0 : -1));
		o.removeKey("/A");
		o.removeKey("/Dest");
		const BMDestination &dst = info->Destination;
		if (dst.DestType == 1) {
			std::u16string url(dst.URL ? dst.URL : u"", dst.URL ? dst.LengthOfURL : 0);
			QPDFObjectHandle a = QPDFObjectHandle::parse("<< /S /URI >>");
			a.replaceKey("/URI", QPDFObjectHandle::newString(utf8(url.c_str())));
			o.replaceKey("/A", a);
		} else {
			auto all = pages(d);
			if (dst.PageNumber < 0 || dst.PageNumber >= (int)all.size()) return fail(ERR_PAGE, std::to_string(dst.PageNumber + 1));
			QPDFObjectHandle dest = QPDFObjectHandle::newArray();
			dest.appendItem(all[dst.PageNumber].getObjectHandle());
			dest.appendItem(QPDFObjectHandle::newName("/XYZ"));
			dest.appendItem(QPDFObjectHandle::newReal(dst.Left, 2));
			dest.appendItem(QPDFObjectHandle::newReal(dst.Top, 2));
			dest.appendItem(QPDFObjectHandle::newReal(dst.Zoom, 2));
			o.replaceKey("/Dest", dest);
		}
		update_counts(d);
		return 0;
	});
}

/* pos 6 inserts the new item as the last child of item. */
EXPORT int PXCp_BMInsertItem(int pdf, int item, int pos, int *newItem, const BMInfo *info)
{
	DOC_OR_FAIL;
	QPDFObjectHandle parent = object_of(d, item);
	if (!parent.isDictionary() || !newItem) return fail(ERR_HANDLE);
	if (pos != 6) return fail(ERR_ARG, std::to_string(pos));
	int ret = guard(ERR_PDF, [&] {
		QPDFObjectHandle n = d->pdf->makeIndirectObject(QPDFObjectHandle::newDictionary());
		n.replaceKey("/Parent", parent);
		QPDFObjectHandle last = parent.getKey("/Last");
		if (last.isDictionary()) {
			last.replaceKey("/Next", n);
			n.replaceKey("/Prev", last);
		} else
			parent.replaceKey("/First", n);
		parent.replaceKey("/Last", n);
		*newItem = handle_of(d, n);
		return 0;
	});
	return ret ? ret : PXCp_BMSetItemInfo(pdf, *newItem, info);
}

EXPORT int PXCp_BMDeleteItem(int pdf, int item)
{
	DOC_OR_FAIL;
	QPDFObjectHandle o = object_of(d, item), parent = o.getKey("/Parent");
	if (!o.isDictionary() || !parent.isDictionary()) return fail(ERR_HANDLE);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle prev = o.getKey("/Prev"), next = o.getKey("/Next");
		if (prev.isDictionary()) {
			if (next.isDictionary()) prev.replaceKey("/Next", next); else prev.removeKey("/Next");
		} else if (next.isDictionary())
			parent.replaceKey("/First", next);
		else
			parent.removeKey("/First");
		if (next.isDictionary()) {
			if (prev.isDictionary()) next.replaceKey("/Prev", prev); else next.removeKey("/Prev");
		} else if (prev.isDictionary())
			parent.replaceKey("/Last", prev);
		else
			parent.removeKey("/Last");
		update_counts(d);
		return 0;
	});
}

/* ---- images ---- */

namespace {

QPDFObjectHandle image_at(Doc *d, int page, int index)
{
	int i = 0;
	for (auto &kv : pages(d)[page].getImages())
		if (i++ == index) return kv.second;
	return QPDFObjectHandle::newNull();
}

/* Decodes an image XObject into ImageMagick's form. */
Magick::Image decode(QPDFObjectHandle img)
{
	QPDFObjectHandle dict = img.getDict();
	int w = dict.getKey("/Width").getIntValueAsInt(), h = dict.getKey("/Height").getIntValueAsInt();
	int bpc = dict.getKey("/BitsPerComponent").isInteger() ? dict.getKey("/BitsPerComponent").getIntValueAsInt() : 1;
	std::shared_ptr<Buffer> data = img.getStreamData(qpdf_dl_all);
	QPDFObjectHandle cs = dict.getKey("/ColorSpace");
	if (cs.isArray() && cs.getArrayItem(0).isNameAndEquals("/ICCBased"))
		cs = QPDFObjectHandle::newName(cs.getArrayItem(1).getDict().getKey("/N").getIntValue() == 1 ? "/DeviceGray" : "/DeviceRGB");
	bool gray = cs.isNameAndEquals("/DeviceGray") || (dict.getKey("/ImageMask").isBool() && dict.getKey("/ImageMask").getBoolValue());
	const unsigned char *p = data->getBuffer();
	std::vector<unsigned char> px((size_t)w * h * 3);
	size_t row = ((size_t)w * (gray ? 1 : 3) * bpc + 7) / 8;
	if (data->getSize() < row * h) throw std::runtime_error("short image data");
	for (int y = 0; y < h; y++)
		for (int x = 0; x < w; x++)
			for (int c = 0; c < 3; c++) {
				size_t bit = (size_t)(x * (gray ? 1 : 3) + (gray ? 0 : c)) * bpc;
				unsigned v = 0;
				for (int b = 0; b < bpc; b++) v = v << 1 | ((p[y * row + (bit + b) / 8] >> (7 - (bit + b) % 8)) & 1);
				px[((size_t)y * w + x) * 3 + c] = (unsigned char)(v * 255 / ((1u << bpc) - 1));
			}
	return Magick::Image(w, h, "RGB", Magick::CharPixel, px.data());
}

/* The ImageMagick format for a four-character format code. */
std::string format_of(int id)
{
	static const std::map<int, std::string> formats = {
		{ 0x424D5020, "BMP" }, { 0x504E4720, "PNG" }, { 0x47494620, "GIF" }, { 0x50474D20, "PGM" },
		{ 0x50424D20, "PBM" }, { 0x50504D20, "PPM" }, { 0x4A50324B, "JP2" }, { 0x4A504547, "JPEG" },
		{ 0x4A4E4720, "JNG" }, { 0x54474120, "TGA" }, { 0x54494646, "TIFF" }, { 0x57424D50, "WBMP" },
		{ 0x50435820, "PCX" }, { 0x44435820, "DCX" } };
	auto it = formats.find(id);
	return it == formats.end() ? "" : it->second;
}

/* Writes the images as one file, after the pages already in it when append is set. */
int save_images(std::vector<Magick::Image> images, const std::string &path, const std::string &format, bool append)
{
	if (format.empty()) return fail(ERR_ARG, "unknown format");
	try {
		if (append && access(path.c_str(), R_OK) == 0) {
			std::vector<Magick::Image> old;
			Magick::readImages(&old, path);
			images.insert(images.begin(), old.begin(), old.end());
		}
		for (auto &i : images) i.magick(format);
		Magick::writeImages(images.begin(), images.end(), format + ":" + path, true);
		return 0;
	} catch (std::exception &e) {
		return fail(ERR_IMAGE, e.what());
	}
}

}	// namespace

struct Matrix { double a, b, c, d, e, f; };
struct SaveImageOptions { int fmtID, imgType, bConvertToGray, bDither, bWriteAlpha, xDPI, yDPI, CompressionMethod, CompressionLevel, bAppendToExisting; };

EXPORT int PXCp_ImageGetCountOnPage(int pdf, int page, int *count)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (!count) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] { *count = (int)pages(d)[page].getImages().size(); return 0; });
}

EXPORT int PXCp_ImageGetFromPage(int pdf, int page, int index, int *image, Matrix *m)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	if (!image) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		QPDFObjectHandle img = image_at(d, page, index);
		if (!img.isStream()) return fail(ERR_NO_ITEM, std::to_string(index));
		*image = handle_of(d, img);
		if (m) *m = { img.getDict().getKey("/Width").getNumericValue(), 0, 0, img.getDict().getKey("/Height").getNumericValue(), 0, 0 };
		return 0;
	});
}

EXPORT int PXCp_SaveDocImageIntoFileW(int pdf, int image, const char16_t *name, const SaveImageOptions *o)
{
	DOC_OR_FAIL;
	QPDFObjectHandle img = object_of(d, image);
	if (!img.isStream() || !o) return fail(ERR_HANDLE);
	std::vector<Magick::Image> one;
	int ret = guard(ERR_IMAGE, [&] { one.push_back(decode(img)); return 0; });
	if (ret) return ret;
	Magick::Image &i = one[0];
	i.density(Magick::Geometry(o->xDPI, o->yDPI));
	if (o->imgType == 1) i.type(Magick::BilevelType);
	else if (o->imgType == 17 || o->bConvertToGray) i.type(Magick::GrayscaleType);
	else if (o->imgType == 9) i.type(Magick::PaletteType);
	return save_images(one, utf8(name), format_of(o->fmtID), o->bAppendToExisting != 0);
}

EXPORT int PXCp_GetDocImageAsXCPage(int pdf, int image, int *page)
{
	DOC_OR_FAIL;
	QPDFObjectHandle img = object_of(d, image);
	if (!img.isStream() || !page) return fail(ERR_HANDLE);
	return guard(ERR_IMAGE, [&] {
		img_pages.emplace(next_image, decode(img));
		*page = next_image++;
		return 0;
	});
}

EXPORT int IMG_ImageCreateEmpty(int *img)
{
	if (!img) return fail(ERR_ARG);
	img_docs[next_image];
	*img = next_image++;
	return 0;
}

EXPORT int IMG_PageSetFormatLongParameter(int page, int id, int value)
{
	auto it = img_pages.find(page);
	if (it == img_pages.end()) return fail(ERR_HANDLE);
	if (id == 0x464D5420) it->second.attribute("xc:format", format_of(value));
	else if (id == 0x44504958 || id == 0x44504959) {
		Magick::Geometry dpi = it->second.density();
		it->second.density(Magick::Geometry(id == 0x44504958 ? value : dpi.width(), id == 0x44504959 ? value : dpi.height()));
	}
	return 0;
}

/* index -1 appends the page. */
EXPORT int IMG_ImageInsertPage(int img, int index, int page)
{
	auto it = img_docs.find(img);
	if (it == img_docs.end() || !img_pages.count(page)) return fail(ERR_HANDLE);
	if (index < 0 || index > (int)it->second.size()) index = (int)it->second.size();
	it->second.insert(it->second.begin() + index, page);
	return 0;
}

EXPORT int IMG_ImageSaveToFileA(int img, const char *name, int action)
{
	auto it = img_docs.find(img);
	if (it == img_docs.end() || it->second.empty()) return fail(ERR_HANDLE);
	std::vector<Magick::Image> list;
	for (int p : it->second) list.push_back(img_pages.at(p));
	std::string path(name ? name : "");
	for (auto &ch : path) if (ch == '\\') ch = '/';
	if (action == 1 && access(path.c_str(), F_OK) == 0) return 0;	/* skip an existing file */
	return save_images(list, path, list[0].attribute("xc:format"), false);
}

EXPORT int IMG_ImageDestroy(int img)
{
	auto it = img_docs.find(img);
	if (it == img_docs.end()) return fail(ERR_HANDLE);
	for (int p : it->second) img_pages.erase(p);
	img_docs.erase(it);
	return 0;
}

/* ---- watermarks ---- */

struct Watermark {
	int m_Size, m_Type, m_Angle, m_PlaceType, m_PlaceOrder, m_Opacity;
	char16_t m_FontName[64];
	int m_FontSize, m_Mode, m_LineWidth, m_FColor;
	char16_t m_FileName[260];
	int m_ImagePageNumber, m_Width, m_Height, m_TransColor, m_bKeepAspect;
	char16_t m_Text[256];
};

namespace {

std::string fixed(const char16_t *s, size_t n)
{
	std::u16string w;
	for (size_t i = 0; i < n && s[i]; i++) w += s[i];
	return utf8(w.c_str());
}

/* The standard font for a font name such as "Courier New Bold" or "TIMES_BOLDITALIC". */
std::string base_font(std::string name)
{
	for (auto &c : name) c = (char)toupper((unsigned char)c);
	bool bold = name.find("BOLD") != std::string::npos;
	bool italic = name.find("ITALIC") != std::string::npos || name.find("OBLIQUE") != std::string::npos;
	if (name.find("SYMBOL") != std::string::npos) return "Symbol";
	if (name.find("ZAPF") != std::string::npos) return "ZapfDingbats";
	std::string family = name.find("COURIER") != std::string::npos ? "Courier" : name.find("TIMES") != std::string::npos ? "Times" : "Helvetica";
	if (family == "Times") return bold && italic ? "Times-BoldItalic" : bold ? "Times-Bold" : italic ? "Times-Italic" : "Times-Roman";
	std::string style = bold && italic ? "-BoldOblique" : bold ? "-Bold" : italic ? "-Oblique" : "";
	return family + style;
}

std::string num(double v) { return QUtil::double_to_string(v, 3); }

}	// namespace

EXPORT int PXCp_AddWatermark(int pdf, const Watermark *w)
{
	DOC_OR_FAIL;
	if (!w) return fail(ERR_ARG);
	return guard(ERR_PDF, [&] {
		auto all = pages(d);
		QPDFObjectHandle res = QPDFObjectHandle::parse("<< /ExtGState << /GSwm << /ca 1 /CA 1 >> >> >>");
		res.getKey("/ExtGState").getKey("/GSwm").replaceKey("/ca", QPDFObjectHandle::newReal(w->m_Opacity / 255.0, 3));
		res.getKey("/ExtGState").getKey("/GSwm").replaceKey("/CA", QPDFObjectHandle::newReal(w->m_Opacity / 255.0, 3));
		double a = w->m_Angle * M_PI / 180, ca = cos(a), sa = sin(a);
		std::string body;
		if (w->m_Type == 0) {
			std::string text = fixed(w->m_Text, 256), font = base_font(fixed(w->m_FontName, 64));
			QPDFObjectHandle f = QPDFObjectHandle::parse("<< /Type /Font /Subtype /Type1 /Encoding /WinAnsiEncoding >>");
			f.replaceKey("/BaseFont", QPDFObjectHandle::newName("/" + font));
			res.replaceKey("/Font", QPDFObjectHandle::newDictionary());
			res.getKey("/Font").replaceKey("/Fwm", d->pdf->makeIndirectObject(f));
			double width = text.size() * w->m_FontSize * (font.rfind("Courier", 0) == 0 ? 0.6 : 0.5);
			int c = w->m_FColor;
			std::string rgb = num((c & 255) / 255.0) + " " + num((c >> 8 & 255) / 255.0) + " " + num((c >> 16 & 255) / 255.0);
			body = rgb + " rg " + rgb + " RG " + std::to_string(w->m_LineWidth) + " w BT /Fwm " + std::to_string(w->m_FontSize) +
				" Tf " + std::to_string(w->m_Mode) + " Tr " + num(-width / 2) + " " + num(-w->m_FontSize / 3.0) + " Td " +
				QPDFObjectHandle::newString(text).unparse() + " Tj ET";
		} else {
			/* The image's page (frame) m_ImagePageNumber, counted from 0. */
			Magick::Image img(fixed(w->m_FileName, 260) + "[" + std::to_string(w->m_ImagePageNumber) + "]");
			double iw = w->m_Width, ih = w->m_Height;
			if (w->m_bKeepAspect) {
				double k = std::min(iw / img.columns(), ih / img.rows());
				iw = img.columns() * k;
				ih = img.rows() * k;
			}
			Magick::Blob rgb;
			img.magick("RGB");
			img.depth(8);
			img.write(&rgb);
			QPDFObjectHandle x = d->pdf->newStream(std::string((const char *)rgb.data(), rgb.length()));
			QPDFObjectHandle dict = x.getDict();
			dict.replaceKey("/Type", QPDFObjectHandle::newName("/XObject"));
			dict.replaceKey("/Subtype", QPDFObjectHandle::newName("/Image"));
			dict.replaceKey("/Width", QPDFObjectHandle::newInteger(img.columns()));
			dict.replaceKey("/Height", QPDFObjectHandle::newInteger(img.rows()));
			dict.replaceKey("/ColorSpace", QPDFObjectHandle::newName("/DeviceRGB"));
			dict.replaceKey("/BitsPerComponent", QPDFObjectHandle::newInteger(8));
			res.replaceKey("/XObject", QPDFObjectHandle::newDictionary());
			res.getKey("/XObject").replaceKey("/Iwm", x);
			body = num(iw) + " 0 0 " + num(ih) + " " + num(-iw / 2) + " " + num(-ih / 2) + " cm /Iwm Do";
		}
		for (int i = 0; i < (int)all.size(); i++) {
			int p = w->m_PlaceType;
			if (!(p == -1 || (p == -2 && i % 2 == 1) || (p == -3 && i % 2 == 0) || p == i)) continue;
			QPDFPageObjectHelper &page = all[i];
			QPDFObjectHandle::Rectangle box = page.getMediaBox().getArrayAsRectangle();
			std::string content = "q /GSwm gs " + num(ca) + " " + num(sa) + " " + num(-sa) + " " + num(ca) + " " +
				num((box.llx + box.urx) / 2) + " " + num((box.lly + box.ury) / 2) + " cm " + body + " Q\n";
			/* Resource names of their own, so the page's names are left alone. */
			QPDFObjectHandle pres = page.getObjectHandle().getKey("/Resources");
			if (!pres.isDictionary()) {
				pres = QPDFObjectHandle::newDictionary();
				page.getObjectHandle().replaceKey("/Resources", pres);
			}
			pres.mergeResources(res);
			page.addPageContents(QPDFObjectHandle::newStream(d->pdf.get(), "q\n"), true);
			page.addPageContents(QPDFObjectHandle::newStream(d->pdf.get(), "Q\n"), false);
			page.addPageContents(QPDFObjectHandle::newStream(d->pdf.get(), content), w->m_PlaceOrder == 1);
		}
		return 0;
	});
}

/* ---- text ---- */

EXPORT int PXCp_GetPageTextW(int pdf, int page, char16_t *buf, int *len)
{
	DOC_OR_FAIL;
	PAGE_OR_FAIL(page);
	return guard(ERR_PDF, [&] {
		QPDFWriter w(*d->pdf);
		w.setOutputMemory();
		w.write();
		std::shared_ptr<Buffer> out(w.getBufferSharedPointer());
		std::unique_ptr<poppler::document> doc(poppler::document::load_from_raw_data((const char *)out->getBuffer(), (int)out->getSize()));
		std::unique_ptr<poppler::page> pg(doc ? doc->create_page(page) : nullptr);
		if (!pg) return fail(ERR_PDF, "cannot read the page");
		poppler::byte_array text = pg->text(poppler::rectf(), poppler::page::physical_layout).to_utf8();
		return give_text(utf16(std::string(text.begin(), text.end())), buf, len);
	});
}

/* ---- signing ---- */

namespace {

const int SIG_BYTES = 8192;	// room for the DER signature in /Contents
const std::string RANGE_MARK = "[ 0 1000000000 1000000000 1000000000 ]";

std::string openssl_error()
{
	char buf[256] = "";
	ERR_error_string_n(ERR_get_error(), buf, sizeof buf);
	return buf;
}

/* A detached PKCS#7 signature over data with the certificate and key in a PKCS#12 file. */
int pkcs7(const std::string &p12file, const std::string &password, const std::string &data, std::string &der)
{
	FILE *f = fopen(p12file.c_str(), "rb");
	if (!f) return fail(ERR_READ, p12file);
	PKCS12 *p12 = d2i_PKCS12_fp(f, nullptr);
	fclose(f);
	EVP_PKEY *key = nullptr;
	X509 *cert = nullptr;
	STACK_OF(X509) *ca = nullptr;
	if (!p12 || !PKCS12_parse(p12, password.c_str(), &key, &cert, &ca)) {
		PKCS12_free(p12);
		return fail(ERR_CERT, openssl_error());
	}
	PKCS12_free(p12);
	BIO *in = BIO_new_mem_buf(data.data(), (int)data.size());
	PKCS7 *sig = PKCS7_sign(cert, key, ca, in, PKCS7_DETACHED | PKCS7_BINARY);
	int ret = 0;
	unsigned char *out = nullptr;
	int n = sig ? i2d_PKCS7(sig, &out) : -1;
	if (n <= 0 || n > SIG_BYTES) ret = fail(ERR_SIGN, openssl_error());
	else der.assign((const char *)out, n);
	OPENSSL_free(out);
	PKCS7_free(sig);
	BIO_free(in);
	EVP_PKEY_free(key);
	X509_free(cert);
	sk_X509_pop_free(ca, X509_free);
	return ret;
}

}	// namespace

/* Writes the document to outFile with a signature field on its first page and a detached
   PKCS#7 signature over the file's byte range. */
EXPORT int PXCp_SignDocumentW(int pdf, const char16_t *certFile, const char16_t *password, const char16_t *reason,
	const char16_t *location, const char16_t *outFile)
{
	DOC_OR_FAIL;
	std::string out;
	int ret = guard(ERR_PDF, [&] {
		auto all = pages(d);
		if (all.empty()) return fail(ERR_PAGE, "no pages");
		QPDFObjectHandle sig = QPDFObjectHandle::parse("<< /Type /Sig /Filter /Adobe.PPKLite /SubFilter /adbe.pkcs7.detached >>");
		sig.replaceKey("/ByteRange", QPDFObjectHandle::parse(RANGE_MARK));
		sig.replaceKey("/Contents", QPDFObjectHandle::newString(std::string(SIG_BYTES, '\0')));
		sig.replaceKey("/Reason", QPDFObjectHandle::newUnicodeString(utf8(reason)));
		sig.replaceKey("/Location", QPDFObjectHandle::newUnicodeString(utf8(location)));
		sig.replaceKey("/M", QPDFObjectHandle::newString(QUtil::qpdf_time_to_pdf_time(QUtil::get_current_qpdf_time())));
		QPDFObjectHandle field = d->pdf->makeIndirectObject(QPDFObjectHandle::parse(
			"<< /FT /Sig /T (Signature1) /Type /Annot /Subtype /Widget /Rect [0 0 0 0] /F 132 >>"));
		field.replaceKey("/V", d->pdf->makeIndirectObject(sig));
		QPDFObjectHandle page = all[0].getObjectHandle();
		field.replaceKey("/P", page);
		if (!page.getKey("/Annots").isArray()) page.replaceKey("/Annots", QPDFObjectHandle::newArray());
		page.getKey("/Annots").appendItem(field);
		QPDFObjectHandle form = d->pdf->getRoot().getKey("/AcroForm");
		if (!form.isDictionary()) {
			form = QPDFObjectHandle::newDictionary();
			d->pdf->getRoot().replaceKey("/AcroForm", form);
		}
		if (!form.getKey("/Fields").isArray()) form.replaceKey("/Fields", QPDFObjectHandle::newArray());
		form.getKey("/Fields").appendItem(field);
		form.replaceKey("/SigFlags", QPDFObjectHandle::newInteger(3));
		QPDFWriter w(*d->pdf);
		w.setOutputMemory();
		w.setObjectStreamMode(qpdf_o_disable);
		w.write();
		std::shared_ptr<Buffer> b(w.getBufferSharedPointer());
		out.assign((const char *)b->getBuffer(), b->getSize());
		return 0;
	});
	if (ret) return ret;
	size_t contents = out.find("<" + std::string(2 * SIG_BYTES, '0') + ">"), range = out.find(RANGE_MARK);
	if (contents == std::string::npos || range == std::string::npos) return fail(ERR_SIGN, "no room for the signature");
	size_t after = contents + 2 * SIG_BYTES + 2;
	char marks[64];
	snprintf(marks, sizeof marks, "[ 0 %zu %zu %zu", contents, after, out.size() - after);
	std::string r = marks;
	r += std::string(RANGE_MARK.size() - r.size() - 1, ' ') + "]";
	out.replace(range, r.size(), r);
	std::string der;
	if ((ret = pkcs7(utf8(certFile), utf8(password), out.substr(0, contents) + out.substr(after), der))) return ret;
	static const char hex[] = "0123456789abcdef";
	for (size_t i = 0; i < der.size(); i++) {
		out[contents + 1 + 2 * i] = hex[(unsigned char)der[i] >> 4];
		out[contents + 2 + 2 * i] = hex[(unsigned char)der[i] & 15];
	}
	std::string path = utf8(outFile);
	FILE *f = fopen(path.c_str(), "wb");
	if (!f || fwrite(out.data(), 1, out.size(), f) != out.size()) {
		if (f) fclose(f);
		return fail(ERR_WRITE, path);
	}
	fclose(f);
	return 0;
}
