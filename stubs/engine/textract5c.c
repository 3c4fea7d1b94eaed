/*
 * STAND-IN for the native text capture engine Textract5c, which can't be had here. It is not the
 * engine: it does no recognition. Its "screen" is a plain text file (TEXTRACT_SCREEN, by default
 * screen.txt in the engine folder), one window a line, tab-separated:
 *   handle(hex) parent(hex) left top right bottom class caption font colour(hex) text
 * where the text's lines are split by '|'. The first window whose parent is 0 is the desktop.
 * Its ini, font pattern base, bitmap and fake-res files live in the folder TEXTRACT_DIR (the
 * current folder when unset). Only the calls that ZenviTor's P/Invoke layer makes are here.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

enum {
    tsOK = 0, tsReject = -1000, tsBadArgs = -999, tsBadBitmap = -998, tsOutOfWindow = -997,
    tsBaseNotFound = -995, tsBitmapNotFound = -994,
    tsFileOpenError = -1001, tsFileCreateError = -1002, tsFileWriteError = -1004
};
enum { dfText, dfRtf, dfVerbose, dfBinary };
enum {
    dfBol = 0x100, dfEol = 0x200, dfSpace = 0x400, dfChar = 0x800, dfFont = 0x1000,
    dfCharHex = 0x2000, dfCharFont = 0x4000, dfCharColor = 0x8000
};
enum { itChar, itSpace, itLineStart, itLineTerm, itFont };

typedef struct TextractSource {
    void *Hwnd;
    int ScrollableHwnd;
    unsigned char DataFromDesktopWindow;
    int MinLeft, Top, Right, Bottom;
    unsigned char ScrollableShortMode;
    char *BmpFile;
    struct TextractSource *Next;
} TextractSource;

typedef struct TextractItem {
    unsigned char Type;
    int16_t OffsetX, OffsetY;
    uint16_t FontIndex;
    char FontName[17];
    signed char Ch;
    uint32_t Color;
    unsigned char Pitch;
    int16_t Spacing;
    int32_t IsExactSpacing;
} TextractItem;

#define MAXWND 256
#define NOWINDOW ((void *)(intptr_t)-1)

typedef struct Wnd {
    uint32_t handle, parent;
    int l, t, r, b;
    char cls[64], caption[128], font[17];
    uint32_t color;
    char text[2048];
} Wnd;

typedef struct Buf { char *p; size_t n, cap; } Buf;

static Wnd wnds[MAXWND];
static int nwnd;
static Wnd bitmapWnd;
static char iniName[4096], baseName[4096], bitmapName[4096], fakeResName[4096];

/* Full path of name: as it is when absolute, else under dir (the current folder when NULL). */
static char *full_path(char *out, const char *dir, const char *name)
{
    char cwd[2048] = ".";
    if (name[0] == '/') {
        snprintf(out, 4096, "%s", name);
        return out;
    }
    if (!getcwd(cwd, sizeof cwd))
        strcpy(cwd, ".");
    if (!dir || !*dir)
        snprintf(out, 4096, "%s/%s", cwd, name);
    else if (dir[0] == '/')
        snprintf(out, 4096, "%s/%s", dir, name);
    else
        snprintf(out, 4096, "%s/%s/%s", cwd, dir, name);
    return out;
}

static char *engine_file(char *out, const char *name)
{
    return full_path(out, getenv("TEXTRACT_DIR"), name);
}

static int load_screen(void)
{
    char path[4096], line[4096];
    const char *name = getenv("TEXTRACT_SCREEN");
    FILE *f = fopen(name && *name ? name : engine_file(path, "screen.txt"), "r");
    if (!f)
        return tsFileOpenError;
    nwnd = 0;
    while (nwnd < MAXWND && fgets(line, sizeof line, f)) {
        char *field[11], *rest = line;
        int n = 0;
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '#' || line[0] == 0)
            continue;
        while (n < 11 && rest)
            field[n++] = strsep(&rest, "\t");
        if (n < 11)
            continue;
        Wnd *w = &wnds[nwnd++];
        w->handle = (uint32_t)strtoul(field[0], NULL, 16);
        w->parent = (uint32_t)strtoul(field[1], NULL, 16);
        w->l = atoi(field[2]);
        w->t = atoi(field[3]);
        w->r = atoi(field[4]);
        w->b = atoi(field[5]);
        snprintf(w->cls, sizeof w->cls, "%s", field[6]);
        snprintf(w->caption, sizeof w->caption, "%s", field[7]);
        snprintf(w->font, sizeof w->font, "%s", field[8]);
        w->color = (uint32_t)strtoul(field[9], NULL, 16);
        snprintf(w->text, sizeof w->text, "%s", field[10]);
    }
    fclose(f);
    return tsOK;
}

static Wnd *desktop(void)
{
    for (int i = 0; i < nwnd; i++)
        if (wnds[i].parent == 0)
            return &wnds[i];
    return NULL;
}

static Wnd *find_handle(uint32_t handle)
{
    for (int i = 0; i < nwnd; i++)
        if (wnds[i].handle == handle)
            return &wnds[i];
    return NULL;
}

static int is_within(const Wnd *w, uint32_t ancestor)
{
    for (int depth = 0; w && depth < MAXWND; depth++) {
        if (w->handle == ancestor)
            return 1;
        w = w->parent ? find_handle(w->parent) : NULL;
    }
    return 0;
}

static void put(Buf *b, const void *data, size_t n)
{
    if (b->n + n + 1 > b->cap) {
        b->cap = (b->n + n + 1) * 2;
        b->p = realloc(b->p, b->cap);
    }
    memcpy(b->p + b->n, data, n);
    b->n += n;
    b->p[b->n] = 0;
}

static void puts_(Buf *b, const char *s)
{
    put(b, s, strlen(s));
}

static void putf(Buf *b, const char *fmt, const char *s, unsigned v)
{
    char tmp[256];
    int n = s ? snprintf(tmp, sizeof tmp, fmt, s) : snprintf(tmp, sizeof tmp, fmt, v);
    put(b, tmp, (size_t)n);
}

static void put_item(Buf *b, int type, const Wnd *w, int index, int col, int row, char ch)
{
    TextractItem it;
    memset(&it, 0, sizeof it);
    it.Type = (unsigned char)type;
    it.OffsetX = (int16_t)(w->l + col * 8);
    it.OffsetY = (int16_t)(w->t + row * 16);
    it.FontIndex = (uint16_t)index;
    snprintf(it.FontName, sizeof it.FontName, "%s", w->font);
    it.Ch = ch;
    it.Color = w->color;
    it.Spacing = 8;
    it.IsExactSpacing = 1;
    put(b, &it, sizeof it);
}

/* Writes the text of the chosen windows, in file order, in the format the flags ask for. */
static void render(Buf *b, Wnd **sel, int nsel, int format)
{
    int kind = format & 0xFF, flags = format & 0xFF00;
    const char *lastFont = NULL;
    if (kind == dfRtf) {
        puts_(b, "{\\rtf1\\ansi\\deff0{\\fonttbl");
        for (int i = 0; i < nsel; i++) {
            putf(b, "{\\f%u ", NULL, (unsigned)i);
            putf(b, "%s;}", sel[i]->font, 0);
        }
        puts_(b, "}{\\colortbl;");
        for (int i = 0; i < nsel; i++) {
            uint32_t c = sel[i]->color;
            putf(b, "\\red%u", NULL, c >> 16 & 0xFF);
            putf(b, "\\green%u", NULL, c >> 8 & 0xFF);
            putf(b, "\\blue%u;", NULL, c & 0xFF);
        }
        puts_(b, "}\r\n");
    }
    for (int i = 0; i < nsel; i++) {
        const Wnd *w = sel[i];
        char text[sizeof w->text], *rest = text, *line;
        int row = 0;
        strcpy(text, w->text);
        while ((line = strsep(&rest, "|")) != NULL) {
            int fontChange = !lastFont || strcmp(lastFont, w->font) != 0;
            lastFont = w->font;
            if (kind == dfRtf) {
                putf(b, "\\f%u", NULL, (unsigned)i);
                putf(b, "\\cf%u ", NULL, (unsigned)i + 1);
            } else if (kind == dfVerbose) {
                if ((flags & dfFont) && fontChange)
                    putf(b, "{%s}", w->font, 0);
                if (flags & dfBol)
                    puts_(b, "<BOL>");
            } else if (kind == dfBinary) {
                if ((flags & dfFont) && fontChange)
                    put_item(b, itFont, w, i, 0, row, 0);
                if (flags & dfBol)
                    put_item(b, itLineStart, w, i, 0, row, 0);
            }
            for (int col = 0; line[col]; col++) {
                char c = line[col];
                if (kind == dfText) {
                    put(b, &c, 1);
                } else if (kind == dfRtf) {
                    if (c == '\\' || c == '{' || c == '}')
                        puts_(b, "\\");
                    put(b, &c, 1);
                } else if (kind == dfBinary) {
                    if (c != ' ')
                        put_item(b, itChar, w, i, col, row, c);
                    else if (flags & dfSpace)
                        put_item(b, itSpace, w, i, col, row, c);
                } else if (c == ' ') {
                    put(b, flags & dfSpace ? "." : " ", 1);
                } else {
                    if (flags & dfChar)
                        puts_(b, "[");
                    put(b, &c, 1);
                    if (flags & dfCharHex)
                        putf(b, "(%02X)", NULL, (unsigned char)c);
                    if (flags & dfCharFont)
                        putf(b, "(%s)", w->font, 0);
                    if (flags & dfCharColor)
                        putf(b, "(#%06X)", NULL, w->color);
                    if (flags & dfChar)
                        puts_(b, "]");
                }
            }
            if (kind == dfBinary) {
                if (flags & dfEol)
                    put_item(b, itLineTerm, w, i, (int)strlen(line), row, 0);
            } else if (kind == dfRtf) {
                puts_(b, "\\par\r\n");
            } else {
                if (kind == dfVerbose && (flags & dfEol))
                    puts_(b, "<EOL>");
                puts_(b, "\r\n");
            }
            row++;
        }
    }
    if (kind == dfRtf)
        puts_(b, "}");
}

/* The bitmap's "text" is one line that tells its size and depth, read from its header. */
static int read_bitmap(const char *file)
{
    unsigned char h[54];
    FILE *f = fopen(file, "rb");
    if (!f)
        return tsBitmapNotFound;
    size_t n = fread(h, 1, sizeof h, f);
    fclose(f);
    if (n < sizeof h || h[0] != 'B' || h[1] != 'M')
        return tsBadBitmap;
    int width = h[18] | h[19] << 8 | h[20] << 16 | h[21] << 24;
    int height = h[22] | h[23] << 8 | h[24] << 16 | h[25] << 24;
    int bpp = h[28] | h[29] << 8;
    if (bpp != 1 && bpp != 4 && bpp != 8 && bpp != 16 && bpp != 24 && bpp != 32)
        return tsBadBitmap;
    memset(&bitmapWnd, 0, sizeof bitmapWnd);
    strcpy(bitmapWnd.font, "System");
    snprintf(bitmapWnd.text, sizeof bitmapWnd.text, "Bitmap %dx%d %d bpp", width, height < 0 ? -height : height, bpp);
    return tsOK;
}

static int select_source(TextractSource *src, Wnd **sel, int *nsel)
{
    int rc;
    *nsel = 0;
    if (src->BmpFile) {
        if ((rc = read_bitmap(src->BmpFile)) != tsOK)
            return rc;
        sel[(*nsel)++] = &bitmapWnd;
        return tsOK;
    }
    if ((rc = load_screen()) != tsOK)
        return rc;
    Wnd *top = desktop();
    if (!top)
        return tsBadArgs;
    if (src->DataFromDesktopWindow || src->Hwnd) {
        uint32_t handle = src->DataFromDesktopWindow ? top->handle : (uint32_t)(uintptr_t)src->Hwnd;
        if (!find_handle(handle))
            return tsBadArgs;
        for (int i = 0; i < nwnd; i++)
            if (is_within(&wnds[i], handle))
                sel[(*nsel)++] = &wnds[i];
        return tsOK;
    }
    if (src->MinLeft < top->l || src->Top < top->t || src->Right > top->r || src->Bottom > top->b)
        return tsOutOfWindow;
    for (int i = 0; i < nwnd; i++) {
        Wnd *w = &wnds[i];
        if (w->l >= src->MinLeft && w->t >= src->Top && w->r <= src->Right && w->b <= src->Bottom)
            sel[(*nsel)++] = w;
    }
    return tsOK;
}

static int find_window(TextractSource *src, const char *cls, const char *caption, int topLevel)
{
    int rc = load_screen();
    Wnd *top = desktop();
    src->Hwnd = NOWINDOW;
    if (rc != tsOK || !top)
        return rc != tsOK ? rc : tsBadArgs;
    for (int i = 0; i < nwnd; i++) {
        Wnd *w = &wnds[i];
        if (topLevel && w->parent != top->handle)
            continue;
        if ((cls && *cls && strcmp(cls, w->cls)) || (caption && *caption && strcmp(caption, w->caption)))
            continue;
        src->Hwnd = (void *)(uintptr_t)w->handle;
        return tsOK;
    }
    return tsBadArgs;
}

int TextractInit(void) { return tsOK; }
int TextractTerm(void) { return tsOK; }

/* The font pattern base lists the font faces of the screen's windows. */
int TextractBuild(void)
{
    int rc = load_screen();
    if (rc != tsOK)
        return rc;
    FILE *f = fopen(engine_file(baseName, "Textract.fpb"), "w");
    if (!f)
        return tsFileCreateError;
    fprintf(f, "; font pattern base\n");
    for (int i = 0; i < nwnd; i++)
        fprintf(f, "%s\n", wnds[i].font);
    return fclose(f) == 0 ? tsOK : tsFileWriteError;
}

/* There is no dialog to show: it builds as Build does. */
int TextractBuildWithDialog(void) { return TextractBuild(); }

int TextractSourceDesktopWnd(TextractSource *src)
{
    int rc = load_screen();
    Wnd *top = desktop();
    src->DataFromDesktopWindow = 1;
    src->Hwnd = top ? (void *)(uintptr_t)top->handle : NOWINDOW;
    return rc != tsOK ? rc : top ? tsOK : tsBadArgs;
}

int TextractSourceLargestWnd(TextractSource *src)
{
    int rc = load_screen(), best = 0;
    Wnd *top = desktop(), *largest = NULL;
    src->Hwnd = NOWINDOW;
    for (int i = 0; top && i < nwnd; i++) {
        Wnd *w = &wnds[i];
        int area = (w->r - w->l) * (w->b - w->t);
        if (w->parent == top->handle && area > best) {
            best = area;
            largest = w;
        }
    }
    if (largest)
        src->Hwnd = (void *)(uintptr_t)largest->handle;
    return rc != tsOK ? rc : largest ? tsOK : tsBadArgs;
}

int TextractSourceTopWnd(TextractSource *src, const char *cls, const char *caption)
{
    return find_window(src, cls, caption, 1);
}

int TextractSourceDeepWnd(TextractSource *src, const char *cls, const char *caption)
{
    return find_window(src, cls, caption, 0);
}

int TextractSourceBmpFile(TextractSource *src, const char *file)
{
    src->BmpFile = strdup(full_path(bitmapName, NULL, file ? file : ""));
    return tsOK;
}

char *TextractIniFileName(void) { return engine_file(iniName, "Textract.ini"); }
char *TextractBaseFileName(void) { return engine_file(baseName, "Textract.fpb"); }
char *TextractBitmapFileName(void) { return bitmapName[0] ? bitmapName : engine_file(bitmapName, "Textract.bmp"); }
char *TextractFakeResFileName(void) { return engine_file(fakeResName, "Textract.res"); }

/*
 * Captures src in format (dfText, dfRtf, dfVerbose or dfBinary, with the df flags) into dest,
 * or, when dest is NULL, into *result (length bytes, freed by TextractFree).
 */
int TextractCapture(TextractSource *src, int format, const char *dest, char **result, int *length)
{
    Wnd *sel[MAXWND];
    Buf b = { NULL, 0, 0 };
    int nsel, rc;
    *result = NULL;
    *length = 0;
    if (access(TextractBaseFileName(), F_OK) != 0)
        return tsBaseNotFound;
    if ((rc = select_source(src, sel, &nsel)) != tsOK)
        return rc;
    put(&b, "", 0);
    render(&b, sel, nsel, format);
    if (dest) {
        FILE *f = fopen(dest, "wb");
        if (!f)
            rc = tsFileCreateError;
        else if ((fwrite(b.p, 1, b.n, f) != b.n) | (fclose(f) != 0))
            rc = tsFileWriteError;
        free(b.p);
        return rc;
    }
    *result = b.p;
    *length = (int)b.n;
    return tsOK;
}

void TextractFree(char *result) { free(result); }
