/* Stand-in for the xcpro40 PDF library, written from the declarations in
   006_XcPro40Demo/src/XCPro40_Defs.vb (and 007's XCPro_Defs.cs). It hands the work on to qpdf:
   reading and writing documents, copying and removing pages, page boxes and rotation, document
   info, the PDF version and the optimisations. Handles are small integers; failures return a
   negative code that PXCp_Err_FormatErrorCode describes. */
#define POINTERHOLDER_TRANSITION 4
#include <qpdf/QPDF.hh>
#include <qpdf/QPDFWriter.hh>
#include <qpdf/QPDFPageDocumentHelper.hh>
#include <qpdf/QPDFPageObjectHelper.hh>
#include <qpdf/QUtil.hh>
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
	ERR_NO_BOX = (int)0x820F2716
};

namespace {

struct Doc {
	std::shared_ptr<QPDF> pdf;
	std::vector<std::shared_ptr<QPDF>> sources;	// documents whose pages were copied in
	std::string version;	// forced on write when set
	bool compress = false;
};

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
	default: text = "Unknown error " + std::to_string(code);
	}
	if (code == last_code && !last_detail.empty()) text += ": " + last_detail;
	if (buf && maxlen > 0) snprintf(buf, maxlen, "%s", text.c_str());
	return (int)text.size() + 1;
}
