/*
 * A stand-in for Windows' shell32.dll for running the program under Mono on Linux. It is not
 * the real shell32: it holds only SHGetFileInfo, which answers every existing file with the
 * same placeholder icon, a plain light grey 16x16 libgdiplus bitmap that Mono's
 * Icon.FromHandle takes. A "\" in a path is read as "/".
 */
#include <dlfcn.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

/* SHFILEINFO as Windows lays it out and ClsAPI declares it (the strings are ANSI ByValTStr):
   360 bytes on 64 bits. */
typedef struct {
    void *hIcon;
    int32_t iIcon;
    int32_t dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

#define SHGFI_ICON 0x100
#define PixelFormat32bppARGB 0x26200A

#define GdiplusNotInitialized 18

typedef struct {
    uint32_t GdiplusVersion;
    void *DebugEventCallback;
    int SuppressBackgroundThread;
    int SuppressExternalCodecs;
} GdiplusStartupInput;

typedef int (*StartupFn)(uintptr_t *token, const GdiplusStartupInput *input, void *output);
typedef int (*CreateBitmapFn)(int width, int height, int stride, int format,
                              unsigned char *scan0, void **bitmap);
typedef int (*SetPixelFn)(void *bitmap, int x, int y, uint32_t argb);

/* A new 16x16 light grey libgdiplus bitmap, or NULL. GDI+ is started here if Mono has not
   started it yet (nothing in System.Drawing used so far). */
static void *placeholder_icon(void)
{
    void *gdiplus = dlopen("libgdiplus.so.0", RTLD_LAZY);
    if (!gdiplus)
        gdiplus = dlopen("libgdiplus.so", RTLD_LAZY);
    if (!gdiplus)
        return NULL;
    StartupFn startup = (StartupFn)dlsym(gdiplus, "GdiplusStartup");
    CreateBitmapFn create = (CreateBitmapFn)dlsym(gdiplus, "GdipCreateBitmapFromScan0");
    SetPixelFn set_pixel = (SetPixelFn)dlsym(gdiplus, "GdipBitmapSetPixel");
    if (!startup || !create || !set_pixel)
        return NULL;
    void *bitmap = NULL;
    int status = create(16, 16, 0, PixelFormat32bppARGB, NULL, &bitmap);
    if (status == GdiplusNotInitialized) {
        uintptr_t token;
        GdiplusStartupInput input = { 1, NULL, 0, 0 };
        if (startup(&token, &input, NULL) == 0)
            status = create(16, 16, 0, PixelFormat32bppARGB, NULL, &bitmap);
    }
    if (status != 0)
        return NULL;
    for (int y = 0; y < 16; y++)
        for (int x = 0; x < 16; x++)
            set_pixel(bitmap, x, y, 0xFFD3D3D3);
    return bitmap;
}

/* Nonzero when the file (or folder) exists, filling hIcon and iIcon if SHGFI_ICON is asked
   for; else 0 with hIcon 0. */
intptr_t SHGetFileInfo(const char *path, uint32_t attributes, SHFILEINFO *info,
                       uint32_t size, uint32_t flags)
{
    struct stat st;
    char *p = strdup(path ? path : "");
    for (char *c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    int exists = *p && stat(p, &st) == 0;
    free(p);

    if (!exists) {
        if (info)
            info->hIcon = NULL;
        return 0;
    }
    if (info && (flags & SHGFI_ICON)) {
        info->hIcon = placeholder_icon();
        info->iIcon = 0;
        if (!info->hIcon)
            return 0;
    }
    return 1;
}
