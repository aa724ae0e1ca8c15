/* Stand-in for Windows' winspool.Drv, not part of PrintDaemon: built by stubs/host.sh to
 * libwinspool.Drv.so, which Mono finds on LD_LIBRARY_PATH for WinUtil's DllImports. It has only
 * the calls RawPrinterUtil makes. OpenPrinterW opens only a printer that CUPS lists; each
 * document's bytes, as written, are appended to <WINSPOOL_DIR>/<printer name>.prn. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

void *cupsGetNamedDest(void *http, const char *name, const char *instance);
void cupsFreeDests(int num_dests, void *dests);

typedef struct {
    char name[256];
    FILE *doc;
} printer_t;

static int jobs;

/* Mono hands CharSet.Unicode strings over as UTF-16. */
static void utf16_to_utf8(const uint16_t *s, char *out, size_t size)
{
    size_t n = 0;
    for (; s && *s && n + 4 < size; s++) {
        uint32_t c = *s;
        if (c >= 0xD800 && c < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (*++s - 0xDC00);
        if (c < 0x80) {
            out[n++] = (char)c;
        } else if (c < 0x800) {
            out[n++] = (char)(0xC0 | c >> 6);
            out[n++] = (char)(0x80 | (c & 0x3F));
        } else if (c < 0x10000) {
            out[n++] = (char)(0xE0 | c >> 12);
            out[n++] = (char)(0x80 | (c >> 6 & 0x3F));
            out[n++] = (char)(0x80 | (c & 0x3F));
        } else {
            out[n++] = (char)(0xF0 | c >> 18);
            out[n++] = (char)(0x80 | (c >> 12 & 0x3F));
            out[n++] = (char)(0x80 | (c >> 6 & 0x3F));
            out[n++] = (char)(0x80 | (c & 0x3F));
        }
    }
    out[n] = 0;
}

int OpenPrinterW(const uint16_t *name, printer_t **handle, void *defaults)
{
    char utf8[256];
    utf16_to_utf8(name, utf8, sizeof utf8);
    void *dest = cupsGetNamedDest(NULL, utf8, NULL);
    if (!dest)
        return 0;
    cupsFreeDests(1, dest);
    printer_t *p = calloc(1, sizeof *p);
    strcpy(p->name, utf8);
    *handle = p;
    return 1;
}

int StartDocPrinterW(printer_t *p, int level, void *doc_info)
{
    const char *dir = getenv("WINSPOOL_DIR");
    char path[1024];
    snprintf(path, sizeof path, "%s/%s.prn", dir ? dir : ".", p->name);
    p->doc = fopen(path, "ab");
    return p->doc ? ++jobs : 0;
}

int StartPagePrinter(printer_t *p)
{
    return p->doc != NULL;
}

int WritePrinter(printer_t *p, const void *bytes, int count, int *written)
{
    *written = (int)fwrite(bytes, 1, (size_t)count, p->doc);
    return *written == count;
}

int EndPagePrinter(printer_t *p)
{
    return fflush(p->doc) == 0;
}

int EndDocPrinter(printer_t *p)
{
    int ok = fclose(p->doc) == 0;
    p->doc = NULL;
    return ok;
}

int ClosePrinter(printer_t *p)
{
    free(p);
    return 1;
}
