/* Stand-in for Simple MAPI's MAPISendMail of MAPI32.DLL (the Windows mail programs' interface; Mono maps
   the client's P/Invoke to this library through the <dllmap> in its .config). With no mail program on this
   machine, the message is written as an .eml file (MIME, attachments in base64) into the outbox folder the
   settings name, as the MAPI controls' stand-in (stubs/MSMAPI) does: HKCU\Software\Melranex\DVSB\Mail,
   value "PickupFolder" (Mono's registry, ~/.mono/registry; default: MailOutbox under the home folder), from
   "FromAddress" (default the user's name at localhost) to the message's recipients (else "ToAddress", else
   the sender). */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>
#include <sys/stat.h>

#define SUCCESS_SUCCESS 0
#define MAPI_E_FAILURE 2
#define MAPI_E_ATTACHMENT_OPEN_FAILURE 11
#define MAPI_TO 1
#define MAPI_CC 2
#define MAPI_BCC 3

/* The Windows layouts (ULONG is 32 bits there). */
typedef struct { uint32_t reserved, recipClass; char *name, *address; uint32_t eidSize; void *entryId; } MapiRecipDesc;
typedef struct { uint32_t reserved, flags, position; char *path, *name; void *type; } MapiFileDesc;
typedef struct {
    uint32_t reserved; char *subject, *noteText, *messageType, *dateReceived, *conversationId;
    uint32_t flags; MapiRecipDesc *originator; uint32_t recipCount; MapiRecipDesc *recips;
    uint32_t fileCount; MapiFileDesc *files;
} MapiMessage;

/* A string value of HKCU\Software\Melranex\DVSB\Mail in Mono's registry (its values.xml), or NULL. */
static char *setting(const char *name)
{
    char path[4096], *xml, *p, *end, *out, *o;
    const char *home = getenv("HOME");
    FILE *f;
    long n;
    snprintf(path, sizeof path, "%s/.mono/registry/CurrentUser/software/melranex/dvsb/mail/values.xml", home ? home : ".");
    if (!(f = fopen(path, "rb"))) return NULL;
    fseek(f, 0, SEEK_END); n = ftell(f); rewind(f);
    xml = calloc(n + 1, 1);
    n = (long)fread(xml, 1, n, f); fclose(f);
    snprintf(path, sizeof path, "name=\"%s\"", name);
    if (!(p = strstr(xml, path)) || !(p = strchr(p, '>')) || !(end = strchr(++p, '<')) || end == p) { free(xml); return NULL; }
    out = o = calloc(end - p + 1, 1);
    while (p < end) {   /* the XML's escapes */
        if (*p == '&') {
            const char *ents[] = { "&amp;", "&lt;", "&gt;", "&quot;", "&apos;" }, chars[] = "&<>\"'";
            int i;
            for (i = 0; i < 5 && strncmp(p, ents[i], strlen(ents[i])); i++) ;
            if (i < 5) { *o++ = chars[i]; p += strlen(ents[i]); continue; }
        }
        *o++ = *p++;
    }
    free(xml);
    return out;
}

/* A folder with the folders above it, as far as they are missing. */
static void make_folders(const char *folder)
{
    char path[4096], *p;
    snprintf(path, sizeof path, "%s", folder);
    for (p = path + 1; *p; p++)
        if (*p == '/') { *p = 0; mkdir(path, 0777); *p = '/'; }
    mkdir(path, 0777);
}

static void base64(FILE *out, const unsigned char *data, size_t len, int wrap)
{
    static const char t[] = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/";
    size_t i;
    int col = 0;
    for (i = 0; i < len; i += 3) {
        uint32_t v = data[i] << 16 | (i + 1 < len ? data[i + 1] << 8 : 0) | (i + 2 < len ? data[i + 2] : 0);
        fputc(t[v >> 18 & 63], out); fputc(t[v >> 12 & 63], out);
        fputc(i + 1 < len ? t[v >> 6 & 63] : '=', out); fputc(i + 2 < len ? t[v & 63] : '=', out);
        if (wrap && (col += 4) >= 76) { fputs("\r\n", out); col = 0; }
    }
    if (wrap && col) fputs("\r\n", out);
}

/* A header text: as it is when plain ASCII, else as an RFC 2047 encoded word (UTF-8). */
static void header_text(FILE *out, const char *s)
{
    const unsigned char *p;
    for (p = (const unsigned char *)s; *p && *p >= 32 && *p < 127; p++) ;
    if (!*p) { fputs(s, out); return; }
    fputs("=?utf-8?B?", out); base64(out, (const unsigned char *)s, strlen(s), 0); fputs("?=", out);
}

static const char *address(const MapiRecipDesc *r)
{
    const char *a = r->address && *r->address ? r->address : r->name ? r->name : "";
    return strncmp(a, "SMTP:", 5) == 0 || strncmp(a, "smtp:", 5) == 0 ? a + 5 : a;
}

static void recipients(FILE *out, const char *header, const MapiMessage *m, uint32_t cls)
{
    uint32_t i;
    int first = 1;
    for (i = 0; i < m->recipCount; i++)
        if (m->recips[i].recipClass == cls) {
            fprintf(out, "%s%s", first ? header : ", ", address(&m->recips[i]));
            first = 0;
        }
    if (!first) fputs("\r\n", out);
}

uint32_t MAPISendMail(void *session, void *hwnd, MapiMessage *m, uint32_t flags, uint32_t reserved)
{
    static int counter;
    char *folder = setting("PickupFolder"), *from = setting("FromAddress"), *to = setting("ToAddress");
    char path[4096], tmp[4096], boundary[64], date[64];
    const char *user = getenv("USER");
    uint32_t i, ntos = 0;
    time_t now = time(NULL);
    FILE *out;
    uint32_t rc = SUCCESS_SUCCESS;
    (void)session; (void)hwnd; (void)flags; (void)reserved;

    if (!folder) {
        snprintf(path, sizeof path, "%s/MailOutbox", getenv("HOME") ? getenv("HOME") : ".");
        folder = strdup(path);
    }
    make_folders(folder);
    if (!from) {
        snprintf(path, sizeof path, "%s@localhost", user ? user : "user");
        from = strdup(path);
    }
    snprintf(boundary, sizeof boundary, "--boundary_%ld_%d_%d", (long)now, (int)getpid(), ++counter);
    snprintf(path, sizeof path, "%s/%ld_%d_%d.eml", folder, (long)now, (int)getpid(), counter);
    snprintf(tmp, sizeof tmp, "%s.part", path);
    if (!(out = fopen(tmp, "wb"))) { rc = MAPI_E_FAILURE; goto done; }

    strftime(date, sizeof date, "%a, %d %b %Y %H:%M:%S %z", localtime(&now));
    fprintf(out, "X-Sender: %s\r\nMIME-Version: 1.0\r\nFrom: %s\r\n", from, from);
    for (i = 0; i < m->recipCount; i++) if (m->recips[i].recipClass == MAPI_TO) ntos++;
    if (ntos) recipients(out, "To: ", m, MAPI_TO);
    else fprintf(out, "To: %s\r\n", to ? to : from);
    recipients(out, "Cc: ", m, MAPI_CC);
    recipients(out, "Bcc: ", m, MAPI_BCC);
    fprintf(out, "Date: %s\r\nSubject: ", date);
    header_text(out, m->subject ? m->subject : "");
    fprintf(out, "\r\nContent-Type: multipart/mixed; boundary=\"%s\"\r\n\r\n", boundary);
    fprintf(out, "--%s\r\nContent-Type: text/plain; charset=utf-8\r\nContent-Transfer-Encoding: base64\r\n\r\n", boundary);
    base64(out, (const unsigned char *)(m->noteText ? m->noteText : ""), m->noteText ? strlen(m->noteText) : 0, 1);
    for (i = 0; i < m->fileCount; i++) {
        const MapiFileDesc *fd = &m->files[i];
        FILE *in = fd->path ? fopen(fd->path, "rb") : NULL;
        const char *name;
        unsigned char *data;
        long n;
        if (!in) { rc = MAPI_E_ATTACHMENT_OPEN_FAILURE; break; }
        name = fd->name && *fd->name ? fd->name : strrchr(fd->path, '/') ? strrchr(fd->path, '/') + 1 : fd->path;
        fseek(in, 0, SEEK_END); n = ftell(in); rewind(in);
        data = malloc(n > 0 ? n : 1);
        n = (long)fread(data, 1, n, in); fclose(in);
        fprintf(out, "--%s\r\nContent-Type: application/octet-stream; name=\"", boundary);
        header_text(out, name);
        fputs("\"\r\nContent-Transfer-Encoding: base64\r\nContent-Disposition: attachment; filename=\"", out);
        header_text(out, name);
        fputs("\"\r\n\r\n", out);
        base64(out, data, (size_t)n, 1);
        free(data);
    }
    fprintf(out, "--%s--\r\n", boundary);
    fclose(out);
    /* The finished message appears in the folder at once, never half written. */
    if (rc != SUCCESS_SUCCESS) remove(tmp);
    else if (rename(tmp, path) != 0) rc = MAPI_E_FAILURE;
done:
    free(folder); free(from); free(to);
    return rc;
}
