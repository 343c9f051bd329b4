/* Stand-in for the netlib40 network library, written from the declarations in
   003_IxneTro/src/NetLib.cs. It hands the real work on to libcurl: FTP and HTTP uploads
   (NXC_xTP_*) and SMTP mail (NXC_Mail_*). The "default mail client" mail type stands in for
   the desktop's mail program, a host program: the composed message is written as an .eml file
   into the folder named by NETLIB_MAIL_DIR. Handles are small integers; every failure returns
   a code with the sign bit set, and NXC_Err_FormatErrorCode describes it. */
#include <curl/curl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

#pragma pack(push, 1)
typedef struct { int dwSize, serviceType; char szServerAddress[256]; int nPort; char szUser[128], szPassword[128]; } NXC_ServerInfoA;
typedef struct { int dwSize; char szServerAddress[256]; int nPort; char szUser[128], szPassword[128]; int nFlags; } NXC_SMTPInfoA;
typedef struct { int dwSize; char szServerAddress[256]; int nPort; char szUser[128], szPassword[128]; } NXC_ProxyInfoA;
#pragma pack(pop)

enum { Service_HTTP = 0, Service_HTTPS = 1, Service_FTP = 2 };
enum { ProxyType_PreConfig = 0, ProxyType_Direct = 1, ProxyType_Proxy = 3 };
enum { MailType_Client = 0, MailType_SMTP = 1 };
enum { Flags_NeedAuth = 1, Flags_NeedTLS = 2, SFlag_FTP_PassiveMode = 1 };

#define FAC_LIB 1
#define FAC_CURL 2
#define FAC_HTTP 3
#define ERR(fac, code) ((int)(0x80000000u | ((unsigned)(fac) << 16) | (unsigned)(code)))
enum { E_HANDLE = 1, E_ARG, E_NOFILE, E_NOMAILDIR, E_NORECIPIENT, E_WRITE };
static const char *lib_errors[] = { "", "Invalid handle", "Invalid argument", "File not found",
	"No mail client: NETLIB_MAIL_DIR is not set", "No recipients", "Cannot write the message" };

static int last_code;
static char last_detail[1024];

/* Keeps the detail of the latest failure for NXC_Err_FormatErrorCode. */
static int fail(int code, const char *detail)
{
	last_code = code;
	snprintf(last_detail, sizeof last_detail, "%s", detail ? detail : "");
	return code;
}

#define MAX_HANDLES 64
typedef struct {
	int used, mail, type, port, flags;
	char addr[257], user[129], pass[129];
	/* xTP */
	int proxy_type, proxy_port;
	char proxy_addr[257], proxy_user[129], proxy_pass[129];
	CURL *curl;
	curl_mime *mime;
	struct curl_slist *headers;
	char *file, *remote;
	/* mail */
	char *from, *subject, *content;
	struct curl_slist *to, *cc, *bcc, *attach;
} handle_t;
static handle_t handles[MAX_HANDLES];

/* Copies a fixed-size, possibly unterminated text field. */
static void field(char *dst, const char *src, size_t n) { memcpy(dst, src, n); dst[n] = 0; }

static char *unix_path(const char *p)
{
	char *s = strdup(p ? p : ""), *c;
	for (c = s; *c; c++) if (*c == '\\') *c = '/';
	return s;
}

static const char *base_name(const char *p) { const char *b = strrchr(p, '/'); return b ? b + 1 : p; }

static handle_t *get(int h, int mail)
{
	return (h > 0 && h <= MAX_HANDLES && handles[h - 1].used && handles[h - 1].mail == mail) ? &handles[h - 1] : NULL;
}

static handle_t *alloc(int *h, int mail)
{
	int i;
	for (i = 0; i < MAX_HANDLES; i++)
		if (!handles[i].used) {
			memset(&handles[i], 0, sizeof handles[i]);
			handles[i].used = 1;
			handles[i].mail = mail;
			*h = i + 1;
			return &handles[i];
		}
	return NULL;
}

static void set_str(char **dst, const char *src) { free(*dst); *dst = strdup(src ? src : ""); }

/* The server's reply body is not wanted: only its status counts. */
static size_t discard(char *data, size_t size, size_t n, void *p) { return size * n; }

static int curl_result(CURLcode rc, const char *errbuf)
{
	return rc == CURLE_OK ? 0 : fail(ERR(FAC_CURL, rc), errbuf);
}

/* Builds scheme://address, keeping an address that names its own scheme. */
static char *make_url(const char *scheme, const char *addr, const char *path)
{
	size_t n = strlen(scheme) + strlen(addr) + strlen(path) + 8;
	char *url = malloc(n);
	snprintf(url, n, "%s%s%s%s%s", strstr(addr, "://") ? "" : scheme, strstr(addr, "://") ? "" : "://", addr,
		*path && addr[0] && addr[strlen(addr) - 1] != '/' ? "/" : "", path);
	return url;
}

/* ---- xTP: FTP and HTTP uploads ---- */

int NXC_xTP_Init(int *xtp, const NXC_ServerInfoA *si, int proxyType, const NXC_ProxyInfoA *pi)
{
	handle_t *t;
	if (!xtp || !si) return ERR(FAC_LIB, E_ARG);
	if (!(t = alloc(xtp, 0))) return ERR(FAC_LIB, E_HANDLE);
	t->type = si->serviceType;
	field(t->addr, si->szServerAddress, 256);
	field(t->user, si->szUser, 128);
	field(t->pass, si->szPassword, 128);
	t->port = si->nPort;
	t->proxy_type = proxyType;
	if (pi) {
		field(t->proxy_addr, pi->szServerAddress, 256);
		field(t->proxy_user, pi->szUser, 128);
		field(t->proxy_pass, pi->szPassword, 128);
		t->proxy_port = pi->nPort;
	}
	t->curl = curl_easy_init();
	t->mime = curl_mime_init(t->curl);
	return 0;
}

void NXC_xTP_Free(int xtp)
{
	handle_t *t = get(xtp, 0);
	if (!t) return;
	curl_mime_free(t->mime);
	curl_slist_free_all(t->headers);
	curl_easy_cleanup(t->curl);
	free(t->file);
	free(t->remote);
	t->used = 0;
}

int NXC_xTP_SetHeaderA(int xtp, const char *name, const char *value)
{
	handle_t *t = get(xtp, 0);
	char line[1024];
	if (!t) return ERR(FAC_LIB, E_HANDLE);
	if (!name || !*name) return ERR(FAC_LIB, E_ARG);
	snprintf(line, sizeof line, "%s: %s", name, value ? value : "");
	t->headers = curl_slist_append(t->headers, line);
	return 0;
}

int NXC_xTP_SetFieldA(int xtp, const char *name, const char *value)
{
	handle_t *t = get(xtp, 0);
	curl_mimepart *part;
	if (!t) return ERR(FAC_LIB, E_HANDLE);
	if (!name || !*name) return ERR(FAC_LIB, E_ARG);
	part = curl_mime_addpart(t->mime);
	curl_mime_name(part, name);
	curl_mime_data(part, value ? value : "", CURL_ZERO_TERMINATED);
	return 0;
}

int NXC_xTP_AddFileA(int xtp, const char *field_name, const char *file_name, const char *dest_name)
{
	handle_t *t = get(xtp, 0);
	if (!t) return ERR(FAC_LIB, E_HANDLE);
	free(t->file);
	t->file = unix_path(file_name);
	if (access(t->file, R_OK) != 0) return fail(ERR(FAC_LIB, E_NOFILE), t->file);
	set_str(&t->remote, dest_name && *dest_name ? dest_name : base_name(t->file));
	if (t->type != Service_FTP) {
		curl_mimepart *part = curl_mime_addpart(t->mime);
		curl_mime_name(part, field_name && *field_name ? field_name : "file");
		curl_mime_filedata(part, t->file);
		curl_mime_filename(part, t->remote);
	}
	return 0;
}

int NXC_xTP_Send(int xtp, int flags)
{
	handle_t *t = get(xtp, 0);
	char errbuf[CURL_ERROR_SIZE] = "";
	char *url;
	FILE *f = NULL;
	CURLcode rc;
	long status = 0;
	if (!t) return ERR(FAC_LIB, E_HANDLE);
	if (!t->file) return ERR(FAC_LIB, E_ARG);
	curl_easy_setopt(t->curl, CURLOPT_ERRORBUFFER, errbuf);
	if (t->port > 0) curl_easy_setopt(t->curl, CURLOPT_PORT, (long)t->port);
	if (*t->user) {
		curl_easy_setopt(t->curl, CURLOPT_USERNAME, t->user);
		curl_easy_setopt(t->curl, CURLOPT_PASSWORD, t->pass);
	}
	if (t->type == Service_FTP) {
		url = make_url("ftp", t->addr, t->remote);
		if (!(f = fopen(t->file, "rb"))) { free(url); return ERR(FAC_LIB, E_NOFILE); }
		fseek(f, 0, SEEK_END);
		curl_easy_setopt(t->curl, CURLOPT_INFILESIZE_LARGE, (curl_off_t)ftell(f));
		rewind(f);
		curl_easy_setopt(t->curl, CURLOPT_UPLOAD, 1L);
		curl_easy_setopt(t->curl, CURLOPT_READDATA, f);
		if (!(flags & SFlag_FTP_PassiveMode))
			curl_easy_setopt(t->curl, CURLOPT_FTPPORT, "-");
	} else {
		url = make_url(t->type == Service_HTTPS ? "https" : "http", t->addr, "");
		curl_easy_setopt(t->curl, CURLOPT_MIMEPOST, t->mime);
		curl_easy_setopt(t->curl, CURLOPT_WRITEFUNCTION, discard);
		curl_easy_setopt(t->curl, CURLOPT_HTTPHEADER, t->headers);
		if (t->proxy_type == ProxyType_Direct)
			curl_easy_setopt(t->curl, CURLOPT_PROXY, "");
		else if (t->proxy_type == ProxyType_Proxy) {
			curl_easy_setopt(t->curl, CURLOPT_PROXY, t->proxy_addr);
			curl_easy_setopt(t->curl, CURLOPT_PROXYPORT, (long)t->proxy_port);
			curl_easy_setopt(t->curl, CURLOPT_PROXYUSERNAME, t->proxy_user);
			curl_easy_setopt(t->curl, CURLOPT_PROXYPASSWORD, t->proxy_pass);
		} /* PreConfig: libcurl reads the system's proxy settings from the environment. */
	}
	curl_easy_setopt(t->curl, CURLOPT_URL, url);
	rc = curl_easy_perform(t->curl);
	if (f) fclose(f);
	free(url);
	if (rc != CURLE_OK) return curl_result(rc, errbuf);
	curl_easy_getinfo(t->curl, CURLINFO_RESPONSE_CODE, &status);
	return t->type != Service_FTP && status >= 400 ? fail(ERR(FAC_HTTP, status), NULL) : 0;
}

/* ---- Mail: SMTP and the default mail client ---- */

int NXC_Mail_Init(int *mail, int type, const NXC_SMTPInfoA *smtp)
{
	handle_t *m;
	if (!mail || (type == MailType_SMTP && !smtp)) return ERR(FAC_LIB, E_ARG);
	if (!(m = alloc(mail, 1))) return ERR(FAC_LIB, E_HANDLE);
	m->type = type;
	if (smtp) {
		field(m->addr, smtp->szServerAddress, 256);
		field(m->user, smtp->szUser, 128);
		field(m->pass, smtp->szPassword, 128);
		m->port = smtp->nPort;
		m->flags = smtp->nFlags;
	}
	return 0;
}

void NXC_Mail_Free(int mail)
{
	handle_t *m = get(mail, 1);
	if (!m) return;
	free(m->from);
	free(m->subject);
	free(m->content);
	curl_slist_free_all(m->to);
	curl_slist_free_all(m->cc);
	curl_slist_free_all(m->bcc);
	curl_slist_free_all(m->attach);
	m->used = 0;
}

/* recps is a list of addresses separated by commas or semicolons. */
int NXC_Mail_SetRecipientsA(int mail, int type, const char *recps)
{
	handle_t *m = get(mail, 1);
	char *list, *tok, *save;
	if (!m) return ERR(FAC_LIB, E_HANDLE);
	if (type < 0 || type > 3) return ERR(FAC_LIB, E_ARG);
	list = strdup(recps ? recps : "");
	for (tok = strtok_r(list, ",;", &save); tok; tok = strtok_r(NULL, ",;", &save)) {
		char *end;
		while (*tok == ' ' || *tok == '\t') tok++;
		for (end = tok + strlen(tok); end > tok && (end[-1] == ' ' || end[-1] == '\t'); ) *--end = 0;
		if (!*tok) continue;
		if (type == 0) set_str(&m->from, tok);
		else {
			struct curl_slist **l = type == 1 ? &m->to : type == 2 ? &m->cc : &m->bcc;
			*l = curl_slist_append(*l, tok);
		}
	}
	free(list);
	return 0;
}

int NXC_Mail_SetSubjectA(int mail, const char *subject)
{
	handle_t *m = get(mail, 1);
	if (!m) return ERR(FAC_LIB, E_HANDLE);
	set_str(&m->subject, subject);
	return 0;
}

int NXC_Mail_SetContentA(int mail, const char *content)
{
	handle_t *m = get(mail, 1);
	if (!m) return ERR(FAC_LIB, E_HANDLE);
	set_str(&m->content, content);
	return 0;
}

/* Kept as "file\nalias\nmime"; an empty alias sends the file under its own name. */
int NXC_Mail_AddAttachmentA(int mail, const char *file, const char *alias, const char *mime)
{
	handle_t *m = get(mail, 1);
	char *path, *entry;
	size_t n;
	int ret;
	if (!m) return ERR(FAC_LIB, E_HANDLE);
	path = unix_path(file);
	if (access(path, R_OK) != 0) {
		ret = fail(ERR(FAC_LIB, E_NOFILE), path);
		free(path);
		return ret;
	}
	if (!alias || !*alias) alias = base_name(path);
	if (!mime || !*mime) mime = "application/octet-stream";
	n = strlen(path) + strlen(alias) + strlen(mime) + 3;
	entry = malloc(n);
	snprintf(entry, n, "%s\n%s\n%s", path, alias, mime);
	m->attach = curl_slist_append(m->attach, entry);
	free(entry);
	free(path);
	return 0;
}

typedef struct { char *data; size_t len, cap, pos; } buf_t;

static void put(buf_t *b, const char *s, size_t n)
{
	if (b->len + n + 1 > b->cap) {
		b->cap = (b->len + n + 1) * 2;
		b->data = realloc(b->data, b->cap);
	}
	memcpy(b->data + b->len, s, n);
	b->len += n;
	b->data[b->len] = 0;
}

static void puts_(buf_t *b, const char *s) { put(b, s, strlen(s)); }

static void put_list(buf_t *b, const char *name, struct curl_slist *l)
{
	if (!l) return;
	puts_(b, name);
	for (; l; l = l->next) {
		puts_(b, l->data);
		puts_(b, l->next ? ", " : "\r\n");
	}
}

static void put_base64(buf_t *b, const unsigned char *s, size_t n)
{
	static const char tbl[] = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/";
	size_t i;
	char q[4];
	for (i = 0; i < n; i += 3) {
		unsigned v = s[i] << 16 | (i + 1 < n ? s[i + 1] << 8 : 0) | (i + 2 < n ? s[i + 2] : 0);
		q[0] = tbl[v >> 18 & 63];
		q[1] = tbl[v >> 12 & 63];
		q[2] = i + 1 < n ? tbl[v >> 6 & 63] : '=';
		q[3] = i + 2 < n ? tbl[v & 63] : '=';
		put(b, q, 4);
		if ((i / 3 + 1) % 19 == 0 || i + 3 >= n) puts_(b, "\r\n");
	}
}

/* Composes the MIME message: the text, then each attachment in base64. Bcc shows only in the
   copy that goes to the mail client. */
static int compose(handle_t *m, buf_t *b, int with_bcc)
{
	char line[512], date[64];
	const char *boundary = "=_netlib40_part_boundary", *c;
	struct curl_slist *a;
	time_t now = time(NULL);
	strftime(date, sizeof date, "%a, %d %b %Y %H:%M:%S %z", localtime(&now));
	snprintf(line, sizeof line, "Date: %s\r\nFrom: %s\r\n", date, m->from ? m->from : "");
	puts_(b, line);
	put_list(b, "To: ", m->to);
	put_list(b, "Cc: ", m->cc);
	if (with_bcc) put_list(b, "Bcc: ", m->bcc);
	snprintf(line, sizeof line, "Subject: %s\r\nMIME-Version: 1.0\r\n"
		"Content-Type: multipart/mixed; boundary=\"%s\"\r\n\r\n--%s\r\n"
		"Content-Type: text/plain; charset=utf-8\r\n\r\n", m->subject ? m->subject : "", boundary, boundary);
	puts_(b, line);
	/* SMTP wants CRLF line ends; a bare LF, as a text box under Mono gives, becomes one. */
	for (c = m->content ? m->content : ""; *c; c++) {
		if (*c == '\n' && (c == m->content || c[-1] != '\r')) put(b, "\r", 1);
		put(b, c, 1);
	}
	puts_(b, "\r\n");
	for (a = m->attach; a; a = a->next) {
		char *path = strdup(a->data), *alias = strchr(path, '\n'), *mime = strchr(alias + 1, '\n');
		FILE *f;
		unsigned char *data;
		long n;
		*alias++ = 0;
		*mime++ = 0;
		if (!(f = fopen(path, "rb"))) {
			int ret = fail(ERR(FAC_LIB, E_NOFILE), path);
			free(path);
			return ret;
		}
		fseek(f, 0, SEEK_END);
		n = ftell(f);
		rewind(f);
		data = malloc(n + 1);
		n = (long)fread(data, 1, n, f);
		fclose(f);
		snprintf(line, sizeof line, "--%s\r\nContent-Type: %s; name=\"%s\"\r\nContent-Transfer-Encoding: base64\r\n"
			"Content-Disposition: attachment; filename=\"%s\"\r\n\r\n", boundary, mime, alias, alias);
		puts_(b, line);
		put_base64(b, data, n);
		free(data);
		free(path);
	}
	snprintf(line, sizeof line, "--%s--\r\n", boundary);
	puts_(b, line);
	return 0;
}

static size_t read_buf(char *dst, size_t size, size_t n, void *p)
{
	buf_t *b = p;
	size_t k = b->len - b->pos < size * n ? b->len - b->pos : size * n;
	memcpy(dst, b->data + b->pos, k);
	b->pos += k;
	return k;
}

/* The envelope takes the address alone: the part inside <...> where "Name <address>" is given. */
static void envelope(char *dst, size_t n, const char *s)
{
	const char *lt = strrchr(s, '<'), *gt = lt ? strchr(lt, '>') : NULL;
	if (gt) snprintf(dst, n, "%.*s>", (int)(gt - lt), lt);
	else snprintf(dst, n, "<%s>", s);
}

static int send_smtp(handle_t *m, buf_t *b)
{
	char errbuf[CURL_ERROR_SIZE] = "", from[300], addr[300], *url;
	struct curl_slist *rcpt = NULL, *l;
	struct curl_slist *lists[3];
	CURL *c = curl_easy_init();
	CURLcode rc;
	int i;
	lists[0] = m->to; lists[1] = m->cc; lists[2] = m->bcc;
	for (i = 0; i < 3; i++)
		for (l = lists[i]; l; l = l->next) {
			envelope(addr, sizeof addr, l->data);
			rcpt = curl_slist_append(rcpt, addr);
		}
	if (!rcpt) { curl_easy_cleanup(c); return ERR(FAC_LIB, E_NORECIPIENT); }
	url = make_url("smtp", m->addr, "");
	envelope(from, sizeof from, m->from ? m->from : "");
	curl_easy_setopt(c, CURLOPT_URL, url);
	if (m->port > 0) curl_easy_setopt(c, CURLOPT_PORT, (long)m->port);
	curl_easy_setopt(c, CURLOPT_ERRORBUFFER, errbuf);
	curl_easy_setopt(c, CURLOPT_MAIL_FROM, from);
	curl_easy_setopt(c, CURLOPT_MAIL_RCPT, rcpt);
	if (m->flags & Flags_NeedAuth) {
		curl_easy_setopt(c, CURLOPT_USERNAME, m->user);
		curl_easy_setopt(c, CURLOPT_PASSWORD, m->pass);
	}
	if (m->flags & Flags_NeedTLS) curl_easy_setopt(c, CURLOPT_USE_SSL, (long)CURLUSESSL_ALL);
	curl_easy_setopt(c, CURLOPT_UPLOAD, 1L);
	curl_easy_setopt(c, CURLOPT_READFUNCTION, read_buf);
	curl_easy_setopt(c, CURLOPT_READDATA, b);
	rc = curl_easy_perform(c);
	curl_slist_free_all(rcpt);
	curl_easy_cleanup(c);
	free(url);
	return curl_result(rc, errbuf);
}

static int send_client(buf_t *b)
{
	static int count;
	const char *dir = getenv("NETLIB_MAIL_DIR");
	char path[1024];
	FILE *f;
	if (!dir || !*dir) return ERR(FAC_LIB, E_NOMAILDIR);
	snprintf(path, sizeof path, "%s/mail-%ld-%d-%d.eml", dir, (long)time(NULL), (int)getpid(), ++count);
	if (!(f = fopen(path, "wb")) || fwrite(b->data, 1, b->len, f) != b->len) {
		if (f) fclose(f);
		return fail(ERR(FAC_LIB, E_WRITE), path);
	}
	fclose(f);
	return 0;
}

/* flags: SFlag_MAPI_SendDialog asks the mail client to show the message first; the stand-in
   client has no window, so the message is left for it as it is. */
int NXC_Mail_Send(int mail, int flags)
{
	handle_t *m = get(mail, 1);
	buf_t b = { 0 };
	int ret;
	if (!m) return ERR(FAC_LIB, E_HANDLE);
	ret = compose(m, &b, m->type == MailType_Client);
	if (ret == 0)
		ret = m->type == MailType_Client ? send_client(&b) : send_smtp(m, &b);
	free(b.data);
	return ret;
}

/* ---- Errors ---- */

/* Returns the length the text needs, its terminating zero included; with a buffer, writes at
   most maxlen bytes of it. Success has no text. */
int NXC_Err_FormatErrorCode(int code, char *buf, int maxlen)
{
	char text[1400];
	unsigned fac = ((unsigned)code >> 16) & 0x7fff, num = (unsigned)code & 0xffff;
	if (code >= 0) return 0;
	if (fac == FAC_CURL) snprintf(text, sizeof text, "%s", curl_easy_strerror((CURLcode)num));
	else if (fac == FAC_HTTP) snprintf(text, sizeof text, "HTTP error %u", num);
	else if (fac == FAC_LIB && num < sizeof lib_errors / sizeof *lib_errors) snprintf(text, sizeof text, "%s", lib_errors[num]);
	else snprintf(text, sizeof text, "Unknown error 0x%08X", (unsigned)code);
	if (code == last_code && last_detail[0])
		snprintf(text + strlen(text), sizeof text - strlen(text), ": %s", last_detail);
	if (buf && maxlen > 0) snprintf(buf, maxlen, "%s", text);
	return (int)strlen(text) + 1;
}
