/* Stand-in for Windows GDI (gdi32) and the clipboard (user32), which are not to be had off
 * Windows. It exports the functions that Module1 declares, with the argument types of those
 * Declare lines, so that Mode API and Copy run under Mono. It renders nothing: a metafile DC
 * writes each drawing call to its file as one text line, a screen DC takes the calls and shows
 * nothing, and the clipboard keeps the handle it is given. Mono reaches it through the dllmap in
 * ReadNMR.exe.config. */
#include <stdio.h>
#include <string.h>

typedef struct { int x, y; } POINTAPI;
typedef struct { int width, height; } SIZE_BY_VALUE;
typedef struct { int left, top, right, bottom; } RECT;

#define SLOTS 4096
static int next_handle = 16;
static FILE *files[SLOTS];        /* the open metafile of a DC, or NULL for a screen DC */
static char objects[SLOTS][96];   /* what each pen or font is, for SelectObject's line */
static long clipboard;

static int new_handle(void) { int h = next_handle++; files[h % SLOTS] = NULL; objects[h % SLOTS][0] = 0; return h; }
static FILE *file_of(long hdc) { return hdc > 0 ? files[hdc % SLOTS] : NULL; }

int CreatePen(int style, int width, int color) {
    int h = new_handle();
    snprintf(objects[h % SLOTS], sizeof objects[0], "pen %d %d %06x", style, width, color);
    return h;
}
int CreateFontA(int height, int width, int esc, int orient, int weight, int italic, int underline,
                int strike, int charset, int outprec, int clipprec, int quality, int pitch, const char *face) {
    int h = new_handle();
    snprintf(objects[h % SLOTS], sizeof objects[0], "font %d %d %s", height, weight, face ? face : "");
    return h;
}
int SelectObject(long hdc, long obj) {
    FILE *f = file_of(hdc);
    if (f && obj > 0 && objects[obj % SLOTS][0]) fprintf(f, "SelectObject %s\n", objects[obj % SLOTS]);
    return 1;
}
int DeleteObject(long obj) { return 1; }
int SetBkMode(long hdc, int mode) { return 1; }
int TextOutA(long hdc, int x, int y, const char *text, int count) {
    FILE *f = file_of(hdc);
    if (f) fprintf(f, "TextOut %d %d %.*s\n", x, y, count, text ? text : "");
    return 1;
}
int MoveToEx(long hdc, int x, int y, POINTAPI old) {
    FILE *f = file_of(hdc);
    if (f) fprintf(f, "MoveToEx %d %d\n", x, y);
    return 1;
}
int LineTo(long hdc, int x, int y) {
    FILE *f = file_of(hdc);
    if (f) fprintf(f, "LineTo %d %d\n", x, y);
    return 1;
}
int Ellipse(long hdc, int l, int t, int r, int b) {
    FILE *f = file_of(hdc);
    if (f) fprintf(f, "Ellipse %d %d %d %d\n", l, t, r, b);
    return 1;
}
int SetPixel(long hdc, int x, int y, int color) {
    FILE *f = file_of(hdc);
    if (f) fprintf(f, "SetPixel %d %d %06x\n", x, y, color);
    return color;
}
/* One plain screen: 1920 x 1080 pixels at 96 dpi, 508 x 286 mm. */
int GetDeviceCaps(long hdc, int index) {
    switch (index) {
    case 4: return 508;   /* HORZSIZE */
    case 6: return 286;   /* VERTSIZE */
    case 8: return 1920;  /* HORZRES */
    case 10: return 1080; /* VERTRES */
    case 88: case 90: return 96; /* LOGPIXELSX, LOGPIXELSY */
    }
    return 0;
}
int SetMapMode(long hdc, int mode) { return 1; }
int SetWindowExtEx(long hdc, int x, int y, SIZE_BY_VALUE old) { return 1; }
int SetViewportExtEx(long hdc, int x, int y, SIZE_BY_VALUE old) { return 1; }
int CreateEnhMetaFileA(long ref, const char *name, RECT *frame, const char *description) {
    char path[4096];
    FILE *f;
    int h;
    snprintf(path, sizeof path, "%s", name ? name : "");
    for (char *p = path; *p; p++) if (*p == '\\') *p = '/';
    f = fopen(path, "w");
    if (!f) return 0;
    h = new_handle();
    files[h % SLOTS] = f;
    if (frame) fprintf(f, "Frame %d %d %d %d\n", frame->left, frame->top, frame->right, frame->bottom);
    return h;
}
int CloseEnhMetaFile(long hdc) {
    FILE *f = file_of(hdc);
    if (!f) return 0;
    fclose(f);
    files[hdc % SLOTS] = NULL;
    return new_handle();
}
int DeleteEnhMetaFile(int hemf) { return 1; }
int SetRect(RECT *r, int left, int top, int right, int bottom) {
    r->left = left; r->top = top; r->right = right; r->bottom = bottom;
    return 1;
}
long GetDC(long hwnd) { return new_handle(); }
int ReleaseDC(long hwnd, long hdc) { return 1; }
int OpenClipboard(long hwnd) { return 1; }
int EmptyClipboard(void) { clipboard = 0; return 1; }
long SetClipboardData(int format, long handle) { clipboard = handle; return handle; }
int CloseClipboard(void) { return 1; }
