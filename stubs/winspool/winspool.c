/*
 * Stand-in for the Windows spooler (winspool.drv) on machines without Windows: the functions
 * that SELVINIA's qPrintComponent.qStatic declares, with Win32's signatures and structure
 * layouts (UTF-16 strings, DEVMODEW, PRINTER_INFO_2W/5W), doing their work over CUPS.
 * Mono finds it through the dllmap in SELVINIA.dll.config. Functions no job reaches fail as
 * Win32 does, with ERROR_NOT_SUPPORTED.
 */
#include <cups/cups.h>
#include <cups/ppd.h>
#include <errno.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

typedef uint16_t WCHAR;
typedef int32_t BOOL;
typedef uint32_t DWORD;

#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_SUPPORTED 50
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_INVALID_LEVEL 124
#define ERROR_INVALID_PRINTER_NAME 1801

#define DC_BINS 6
#define DC_DUPLEX 7
#define DC_BINNAMES 12
#define DC_COPIES 18
#define DC_COLLATE 22
#define DC_COLORDEVICE 32
#define DMBIN_USER 256

#define DM_COPIES 0x100
#define DM_DEFAULTSOURCE 0x200
#define DM_COLOR 0x800
#define DM_DUPLEX 0x1000
#define DM_COLLATE 0x8000

typedef struct {
    WCHAR dmDeviceName[32];
    uint16_t dmSpecVersion, dmDriverVersion, dmSize, dmDriverExtra;
    DWORD dmFields;
    int16_t dmOrientation, dmPaperSize, dmPaperLength, dmPaperWidth, dmScale, dmCopies, dmDefaultSource, dmPrintQuality;
    int16_t dmColor, dmDuplex, dmYResolution, dmTTOption, dmCollate;
    WCHAR dmFormName[32];
    uint16_t dmLogPixels;
    DWORD dmBitsPerPel, dmPelsWidth, dmPelsHeight, dmNup, dmDisplayFrequency, dmICMMethod, dmICMIntent,
        dmMediaType, dmDitherType, dmReserved1, dmReserved2, dmPanningWidth, dmPanningHeight;
} DEVMODEW;

typedef struct {
    WCHAR *pServerName, *pPrinterName, *pShareName, *pPortName, *pDriverName, *pComment, *pLocation;
    DEVMODEW *pDevMode;
    WCHAR *pSepFile, *pPrintProcessor, *pDatatype, *pParameters;
    void *pSecurityDescriptor;
    DWORD Attributes, Priority, DefaultPriority, StartTime, UntilTime, Status, cJobs, AveragePPM;
} PRINTER_INFO_2W;

typedef struct {
    WCHAR *pPrinterName, *pPortName;
    DWORD Attributes, DeviceNotSelectedTimeout, TransmissionRetryTimeout;
} PRINTER_INFO_5W;

typedef struct {
    void *pDatatype, *pDevMode;
    DWORD DesiredAccess;
} PRINTER_DEFAULTSW;

typedef struct {
    char name[256];
} printer_handle;

static BOOL fail(int code) {
    errno = code;
    return 0;
}

/* UTF-16 to UTF-8, surrogate pairs included */
static void to_utf8(const WCHAR *in, char *out, size_t size) {
    size_t n = 0;
    for (; in && *in && n + 4 < size; in++) {
        uint32_t c = *in;
        if (c >= 0xD800 && c < 0xDC00 && in[1] >= 0xDC00 && in[1] < 0xE000) {
            c = 0x10000 + ((c - 0xD800) << 10) + (in[1] - 0xDC00);
            in++;
        }
        if (c < 0x80) out[n++] = (char)c;
        else if (c < 0x800) { out[n++] = 0xC0 | (c >> 6); out[n++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { out[n++] = 0xE0 | (c >> 12); out[n++] = 0x80 | ((c >> 6) & 0x3F); out[n++] = 0x80 | (c & 0x3F); }
        else { out[n++] = 0xF0 | (c >> 18); out[n++] = 0x80 | ((c >> 12) & 0x3F); out[n++] = 0x80 | ((c >> 6) & 0x3F); out[n++] = 0x80 | (c & 0x3F); }
    }
    out[n] = 0;
}

/* UTF-8 to UTF-16 into at most max WCHARs with the terminator; returns the WCHARs written */
static size_t to_utf16(const char *in, WCHAR *out, size_t max) {
    const unsigned char *s = (const unsigned char *)(in ? in : "");
    size_t n = 0;
    while (*s && n + 2 < max) {
        uint32_t c = *s++;
        if (c >= 0xF0) { c = (c & 0x07) << 18; c |= (*s++ & 0x3F) << 12; c |= (*s++ & 0x3F) << 6; c |= (*s++ & 0x3F); }
        else if (c >= 0xE0) { c = (c & 0x0F) << 12; c |= (*s++ & 0x3F) << 6; c |= (*s++ & 0x3F); }
        else if (c >= 0xC0) { c = (c & 0x1F) << 6; c |= (*s++ & 0x3F); }
        if (c >= 0x10000) { c -= 0x10000; out[n++] = 0xD800 + (c >> 10); out[n++] = 0xDC00 + (c & 0x3FF); }
        else out[n++] = (WCHAR)c;
    }
    out[n++] = 0;
    return n;
}

/* the queue's PPD with its current defaults (PPD defaults, then the queue's default options) */
static ppd_file_t *open_ppd(const char *name, cups_dest_t **dest) {
    *dest = cupsGetNamedDest(CUPS_HTTP_DEFAULT, name, NULL);
    if (!*dest) return NULL;
    const char *file = cupsGetPPD(name);
    ppd_file_t *ppd = file ? ppdOpenFile(file) : NULL;
    if (file) unlink(file);
    if (!ppd) { cupsFreeDests(1, *dest); *dest = NULL; return NULL; }
    ppdMarkDefaults(ppd);
    cupsMarkOptions(ppd, (*dest)->num_options, (*dest)->options);
    return ppd;
}

static void close_ppd(ppd_file_t *ppd, cups_dest_t *dest) {
    ppdClose(ppd);
    cupsFreeDests(1, dest);
}

static int choice_index(ppd_file_t *ppd, const char *option) {
    ppd_option_t *o = ppdFindOption(ppd, option);
    ppd_choice_t *c = ppdFindMarkedChoice(ppd, option);
    return (o && c) ? (int)(c - o->choices) : -1;
}

BOOL OpenPrinterW(const WCHAR *pPrinterName, void **phPrinter, PRINTER_DEFAULTSW *pDefault) {
    (void)pDefault;
    char name[256];
    to_utf8(pPrinterName, name, sizeof name);
    cups_dest_t *dest = cupsGetNamedDest(CUPS_HTTP_DEFAULT, name, NULL);
    if (!dest) return fail(ERROR_INVALID_PRINTER_NAME);
    cupsFreeDests(1, dest);
    printer_handle *h = calloc(1, sizeof *h);
    strcpy(h->name, name);
    *phPrinter = h;
    return 1;
}

BOOL ClosePrinter(void *hPrinter) {
    if (!hPrinter) return fail(ERROR_INVALID_HANDLE);
    free(hPrinter);
    return 1;
}

/* strings go behind the structure, the way the spooler packs them */
static WCHAR *put_string(char *buf, size_t *used, const char *s) {
    WCHAR *w = (WCHAR *)(buf + *used);
    *used += to_utf16(s, w, 512) * sizeof(WCHAR);
    return w;
}

BOOL GetPrinterW(void *hPrinter, DWORD Level, char *pPrinter, DWORD cbBuf, DWORD *pcbNeeded) {
    printer_handle *h = hPrinter;
    if (!h) return fail(ERROR_INVALID_HANDLE);
    if (Level != 2 && Level != 5) return fail(ERROR_INVALID_LEVEL);
    cups_dest_t *dest;
    ppd_file_t *ppd = open_ppd(h->name, &dest);
    if (!ppd) return fail(ERROR_INVALID_PRINTER_NAME);
    const char *uri = cupsGetOption("device-uri", dest->num_options, dest->options);
    const char *info = cupsGetOption("printer-info", dest->num_options, dest->options);
    size_t strings = (strlen(h->name) * 2 + strlen(uri ? uri : "") + strlen(info ? info : "") + strlen(ppd->nickname ? ppd->nickname : "") + 8) * 2 * sizeof(WCHAR);
    size_t needed = (Level == 2 ? sizeof(PRINTER_INFO_2W) + sizeof(DEVMODEW) : sizeof(PRINTER_INFO_5W)) + strings;
    *pcbNeeded = (DWORD)needed;
    if (!pPrinter || cbBuf < needed) { close_ppd(ppd, dest); return fail(ERROR_INSUFFICIENT_BUFFER); }
    memset(pPrinter, 0, needed);
    if (Level == 5) {
        PRINTER_INFO_5W *p5 = (PRINTER_INFO_5W *)pPrinter;
        size_t used = sizeof *p5;
        p5->pPrinterName = put_string(pPrinter, &used, h->name);
        p5->pPortName = put_string(pPrinter, &used, uri);
        p5->Attributes = 0x40; /* local */
        close_ppd(ppd, dest);
        return 1;
    }
    PRINTER_INFO_2W *p2 = (PRINTER_INFO_2W *)pPrinter;
    DEVMODEW *dm = (DEVMODEW *)(pPrinter + sizeof *p2);
    size_t used = sizeof *p2 + sizeof *dm;
    p2->pPrinterName = put_string(pPrinter, &used, h->name);
    p2->pShareName = put_string(pPrinter, &used, h->name);
    p2->pPortName = put_string(pPrinter, &used, uri);
    p2->pDriverName = put_string(pPrinter, &used, ppd->nickname);
    p2->pComment = put_string(pPrinter, &used, info);
    p2->pDevMode = dm;
    p2->Attributes = 0x40 | (dest->is_default ? 0x4 : 0);
    to_utf16(h->name, dm->dmDeviceName, 32);
    dm->dmSpecVersion = 0x401;
    dm->dmSize = sizeof *dm;
    dm->dmFields = DM_COPIES;
    dm->dmCopies = 1;
    int i = choice_index(ppd, "InputSlot");
    if (i >= 0) { dm->dmDefaultSource = DMBIN_USER + i; dm->dmFields |= DM_DEFAULTSOURCE; }
    ppd_choice_t *c = ppdFindMarkedChoice(ppd, "ColorModel");
    dm->dmColor = (ppd->color_device && !(c && strcmp(c->choice, "Gray") == 0)) ? 2 : 1;
    dm->dmFields |= DM_COLOR;
    if ((c = ppdFindMarkedChoice(ppd, "Duplex"))) {
        dm->dmDuplex = strcmp(c->choice, "DuplexNoTumble") == 0 ? 2 : strcmp(c->choice, "DuplexTumble") == 0 ? 3 : 1;
        dm->dmFields |= DM_DUPLEX;
    }
    if ((c = ppdFindMarkedChoice(ppd, "Collate"))) {
        dm->dmCollate = strcmp(c->choice, "True") == 0;
        dm->dmFields |= DM_COLLATE;
    }
    close_ppd(ppd, dest);
    return 1;
}

/* keeps name=value as a default option of the queue where the PPD offers that choice */
static int set_default(ppd_file_t *ppd, cups_dest_t *dest, const char *option, const char *choice) {
    if (!ppdFindChoice(ppdFindOption(ppd, option), choice)) return 0;
    dest->num_options = cupsAddOption(option, choice, dest->num_options, &dest->options);
    return 1;
}

BOOL SetPrinterW(void *hPrinter, DWORD Level, char *pPrinter, DWORD Command) {
    printer_handle *h = hPrinter;
    if (!h) return fail(ERROR_INVALID_HANDLE);
    if (Command != 0) return fail(ERROR_NOT_SUPPORTED);
    if (Level != 2) return fail(ERROR_INVALID_LEVEL);
    PRINTER_INFO_2W *p2 = (PRINTER_INFO_2W *)pPrinter;
    if (!p2 || !p2->pDevMode) return fail(ERROR_INVALID_PARAMETER);
    DEVMODEW *dm = p2->pDevMode;
    cups_dest_t *queue;
    ppd_file_t *ppd = open_ppd(h->name, &queue);
    if (!ppd) return fail(ERROR_INVALID_PRINTER_NAME);
    cupsFreeDests(1, queue);
    cups_dest_t *dests;
    int num = cupsGetDests(&dests);
    cups_dest_t *dest = cupsGetDest(h->name, NULL, num, dests);
    if (dest) {
        if (dm->dmFields & DM_COLOR) set_default(ppd, dest, "ColorModel", dm->dmColor == 1 ? "Gray" : "RGB");
        if (dm->dmFields & DM_DUPLEX)
            set_default(ppd, dest, "Duplex", dm->dmDuplex == 2 ? "DuplexNoTumble" : dm->dmDuplex == 3 ? "DuplexTumble" : "None");
        if (dm->dmFields & DM_COLLATE) set_default(ppd, dest, "Collate", dm->dmCollate ? "True" : "False");
        ppd_option_t *slot = ppdFindOption(ppd, "InputSlot");
        int i = dm->dmDefaultSource - DMBIN_USER;
        if ((dm->dmFields & DM_DEFAULTSOURCE) && slot && i >= 0 && i < slot->num_choices)
            set_default(ppd, dest, "InputSlot", slot->choices[i].choice);
        cupsSetDests(num, dests);
    }
    cupsFreeDests(num, dests);
    ppdClose(ppd);
    return dest ? 1 : fail(ERROR_INVALID_PRINTER_NAME);
}

int DeviceCapabilitiesW(const WCHAR *pDevice, const WCHAR *pPort, uint16_t fwCapability, void *pOutput, void *pDevMode) {
    (void)pPort;
    (void)pDevMode;
    char name[256];
    to_utf8(pDevice, name, sizeof name);
    cups_dest_t *dest;
    ppd_file_t *ppd = open_ppd(name, &dest);
    if (!ppd) { errno = ERROR_INVALID_PRINTER_NAME; return -1; }
    ppd_option_t *slot = ppdFindOption(ppd, "InputSlot");
    ppd_option_t *duplex = ppdFindOption(ppd, "Duplex");
    int result = -1, i;
    switch (fwCapability) {
    case DC_BINS:
        result = slot ? slot->num_choices : 0;
        for (i = 0; pOutput && i < result; i++) ((int16_t *)pOutput)[i] = DMBIN_USER + i;
        break;
    case DC_BINNAMES:
        result = slot ? slot->num_choices : 0;
        for (i = 0; pOutput && i < result; i++) to_utf16(slot->choices[i].text, (WCHAR *)pOutput + 24 * i, 24);
        break;
    case DC_DUPLEX:
        result = duplex && duplex->num_choices > 1;
        break;
    case DC_COLORDEVICE:
        result = ppd->color_device != 0;
        break;
    case DC_COLLATE:
        result = ppdFindOption(ppd, "Collate") != NULL;
        break;
    case DC_COPIES:
        result = 999;
        break;
    default:
        errno = ERROR_NOT_SUPPORTED;
    }
    close_ppd(ppd, dest);
    return result;
}

BOOL GetPrinterDriverW(void *hPrinter, void *pEnvironment, DWORD Level, void *pDriverInfo, DWORD cbBuf, DWORD *pcbNeeded) {
    (void)hPrinter; (void)pEnvironment; (void)Level; (void)pDriverInfo; (void)cbBuf;
    *pcbNeeded = 0;
    return fail(ERROR_NOT_SUPPORTED);
}

BOOL EnumPrinterDriversW(void *pName, void *pEnvironment, DWORD Level, void *pDriverInfo, DWORD cbBuf, DWORD *pcbNeeded, DWORD *pcReturned) {
    (void)pName; (void)pEnvironment; (void)Level; (void)pDriverInfo; (void)cbBuf;
    *pcbNeeded = 0;
    *pcReturned = 0;
    return fail(ERROR_NOT_SUPPORTED);
}

BOOL GetDefaultPrinterW(WCHAR *pszBuffer, DWORD *pcchBuffer) {
    cups_dest_t *dest = cupsGetNamedDest(CUPS_HTTP_DEFAULT, NULL, NULL);
    if (!dest) return fail(ERROR_INVALID_PRINTER_NAME);
    WCHAR w[256];
    DWORD n = (DWORD)to_utf16(dest->name, w, 256);
    cupsFreeDests(1, dest);
    if (!pszBuffer || *pcchBuffer < n) { *pcchBuffer = n; return fail(ERROR_INSUFFICIENT_BUFFER); }
    memcpy(pszBuffer, w, n * sizeof(WCHAR));
    *pcchBuffer = n;
    return 1;
}

BOOL SetDefaultPrinterW(const WCHAR *pszPrinter) {
    char name[256];
    to_utf8(pszPrinter, name, sizeof name);
    cups_dest_t *dests;
    int num = cupsGetDests(&dests), i, found = 0;
    for (i = 0; i < num; i++) {
        dests[i].is_default = strcmp(dests[i].name, name) == 0;
        found |= dests[i].is_default;
    }
    if (found) cupsSetDests(num, dests);
    cupsFreeDests(num, dests);
    return found ? 1 : fail(ERROR_INVALID_PRINTER_NAME);
}
