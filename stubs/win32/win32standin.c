/*
 * Stand-in for the Windows DLL entry points the program calls (user32, kernel32, gdi32, winspool.drv,
 * comdlg32, shell32, shlwapi, shcore, advapi32), for running under Mono on Linux. Built as
 * libwin32standin.so; the DLL names are pointed at it by <dllmap> entries in App.config.
 * Each function does what can be done here; where there is no native Windows window, device context
 * or dialog to act on, it returns the function's own failure value (callers handle failure).
 *
 * Window handle convention: a window that is not one of this process's own WinForms controls
 * (e.g. the companion program's main window) is named by the id of the process that owns it.
 * IsWindow(h) is true while /proc/<h> is a running (not zombie) process. A handle is taken as
 * 32 bits, as Windows does for HWNDs and as the program passes them.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>
#include <sys/utsname.h>

typedef int BOOL;
typedef void *HANDLE;
typedef struct { int32_t x, y; } POINT;

/* ---- user32: per-window properties and window longs (real tables, keyed by handle) ---- */

struct prop { int hwnd; char *name; HANDLE data; struct prop *next; };
static struct prop *props;

static struct prop *find_prop(HANDLE hWnd, const char *name)
{
    struct prop *p;
    for (p = props; p; p = p->next)
        if (p->hwnd == (int)(intptr_t)hWnd && strcasecmp(p->name, name) == 0)
            return p;
    return NULL;
}

BOOL SetPropA(HANDLE hWnd, const char *name, HANDLE data)
{
    struct prop *p;
    if (!name)
        return 0;
    p = find_prop(hWnd, name);
    if (!p) {
        p = calloc(1, sizeof *p);
        if (!p || !(p->name = strdup(name))) {
            free(p);
            return 0;
        }
        p->hwnd = (int)(intptr_t)hWnd;
        p->next = props;
        props = p;
    }
    p->data = data;
    return 1;
}

HANDLE GetPropA(HANDLE hWnd, const char *name)
{
    struct prop *p = name ? find_prop(hWnd, name) : NULL;
    return p ? p->data : NULL;
}

struct wlong { int hwnd; int index; int32_t value; struct wlong *next; };
static struct wlong *wlongs;

static struct wlong *find_wlong(HANDLE hWnd, int index)
{
    struct wlong *w;
    for (w = wlongs; w; w = w->next)
        if (w->hwnd == (int)(intptr_t)hWnd && w->index == index)
            return w;
    return NULL;
}

int32_t GetWindowLongW(HANDLE hWnd, int index)
{
    struct wlong *w = find_wlong(hWnd, index);
    return w ? w->value : 0;
}

int32_t SetWindowLongW(HANDLE hWnd, int index, int32_t value)
{
    int32_t old;
    struct wlong *w = find_wlong(hWnd, index);
    if (!w) {
        w = calloc(1, sizeof *w);
        if (!w)
            return 0;
        w->hwnd = (int)(intptr_t)hWnd;
        w->index = index;
        w->next = wlongs;
        wlongs = w;
    }
    old = w->value;
    w->value = value;
    return old;
}

/* ---- user32: windows of other processes (see the convention above) ---- */

BOOL IsWindow(HANDLE hWnd)
{
    char path[64], buf[512], *end;
    FILE *f;
    size_t n;
    int pid = (int)(intptr_t)hWnd;

    if (pid <= 0)
        return 0;
    snprintf(path, sizeof path, "/proc/%d/stat", pid);
    f = fopen(path, "r");
    if (!f)
        return 0;
    n = fread(buf, 1, sizeof buf - 1, f);
    fclose(f);
    buf[n] = 0;
    end = strrchr(buf, ')');               /* "pid (comm) state ..." */
    return end && end[1] == ' ' && end[2] != 'Z' && end[2] != 'X';
}

/* No window manager requests are made: nothing was shown or brought forward. */
BOOL ShowWindow(HANDLE hWnd, int nCmdShow) { (void)hWnd; (void)nCmdShow; return 0; }
BOOL SetForegroundWindow(HANDLE hWnd) { (void)hWnd; return 0; }

/* ---- user32: calls that act on native Windows windows; there are none here ---- */

BOOL TrackMouseEvent(void *tme) { (void)tme; return 1; }
BOOL LockWindowUpdate(HANDLE hWnd) { (void)hWnd; return 1; }
BOOL MessageBeep(unsigned int type) { (void)type; return 1; }
BOOL EnableWindow(HANDLE hWnd, BOOL enable) { (void)hWnd; (void)enable; return 0; /* was not disabled */ }
BOOL MoveWindow(HANDLE hWnd, int x, int y, int w, int h, BOOL repaint)
{
    (void)hWnd; (void)x; (void)y; (void)w; (void)h; (void)repaint;
    return 1;
}
HANDLE WindowFromDC(HANDLE hdc) { (void)hdc; return NULL; }
HANDLE WindowFromPoint(POINT point) { (void)point; return NULL; }
BOOL GetWindowRect(HANDLE hWnd, void *rect) { (void)hWnd; (void)rect; return 0; }
intptr_t SendMessageW(HANDLE hWnd, unsigned int msg, uintptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}
HANDLE GetWindow(HANDLE hWnd, unsigned int cmd) { (void)hWnd; (void)cmd; return NULL; }
int GetClassNameA(HANDLE hWnd, char *name, int max)
{
    (void)hWnd;
    if (name && max > 0)
        name[0] = 0;
    return 0;
}
HANDLE GetWindowDC(HANDLE hWnd) { (void)hWnd; return NULL; }
int ReleaseDC(HANDLE hWnd, HANDLE hdc) { (void)hWnd; (void)hdc; return 0; }
HANDLE MonitorFromPoint(POINT point, unsigned int flags) { (void)point; (void)flags; return NULL; }

/* ---- shcore ---- */

int32_t GetDpiForMonitor(HANDLE monitor, int type, unsigned int *dpiX, unsigned int *dpiY)
{
    (void)monitor; (void)type; (void)dpiX; (void)dpiY;
    return (int32_t)0x80070057;             /* E_INVALIDARG: no monitor handles here */
}

/* ---- gdi32: no native device contexts or bitmaps here ---- */

HANDLE GetCurrentObject(HANDLE hdc, unsigned int type) { (void)hdc; (void)type; return NULL; }
HANDLE CreateCompatibleDC(HANDLE hdc) { (void)hdc; return NULL; }
HANDLE CreateCompatibleBitmap(HANDLE hdc, int w, int h) { (void)hdc; (void)w; (void)h; return NULL; }
HANDLE SelectObject(HANDLE hdc, HANDLE obj) { (void)hdc; (void)obj; return NULL; }
BOOL BitBlt(HANDLE dst, int x, int y, int w, int h, HANDLE src, int sx, int sy, unsigned int rop)
{
    (void)dst; (void)x; (void)y; (void)w; (void)h; (void)src; (void)sx; (void)sy; (void)rop;
    return 0;
}
BOOL DeleteDC(HANDLE hdc) { (void)hdc; return 0; }
BOOL DeleteObject(HANDLE obj) { (void)obj; return 0; }

/* ---- kernel32 ---- */

/* Mono's HGLOBALs (Marshal.AllocHGlobal) are plain malloc() pointers: no lock count, no moving. */
void *GlobalLock(void *hMem) { return hMem; }
BOOL GlobalUnlock(void *hMem) { (void)hMem; return 0; /* not locked any more */ }
void *GlobalFree(void *hMem) { free(hMem); return NULL; }

uint64_t GetTickCount64(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (uint64_t)ts.tv_sec * 1000 + (uint64_t)ts.tv_nsec / 1000000;
}

void *LoadLibraryA(const char *name) { return name ? dlopen(name, RTLD_NOW) : NULL; }
void *GetProcAddress(void *module, const char *name) { return module && name ? dlsym(module, name) : NULL; }

typedef struct {
    uint32_t dwOSVersionInfoSize, dwMajorVersion, dwMinorVersion, dwBuildNumber, dwPlatformId;
    char szCSDVersion[128];
    uint16_t wServicePackMajor, wServicePackMinor, wSuiteMask;
    uint8_t wProductType, wReserved;
} OSVERSIONINFOEXA;

/* The running kernel's version from uname: "major.minor.build..." */
BOOL GetVersionExA(OSVERSIONINFOEXA *info)
{
    struct utsname u;
    unsigned int major = 0, minor = 0, build = 0;

    if (!info || (info->dwOSVersionInfoSize != 148 && info->dwOSVersionInfoSize != sizeof *info))
        return 0;
    if (uname(&u) != 0)
        return 0;
    sscanf(u.release, "%u.%u.%u", &major, &minor, &build);
    info->dwMajorVersion = major;
    info->dwMinorVersion = minor;
    info->dwBuildNumber = build;
    info->dwPlatformId = 2;                 /* VER_PLATFORM_WIN32_NT */
    memset(info->szCSDVersion, 0, sizeof info->szCSDVersion);
    if (info->dwOSVersionInfoSize == sizeof *info) {
        info->wServicePackMajor = 0;
        info->wServicePackMinor = 0;
        info->wSuiteMask = 0;
        info->wProductType = 1;             /* VER_NT_WORKSTATION */
        info->wReserved = 0;
    }
    return 1;
}

/* ---- advapi32 ---- */

BOOL GetTokenInformation(HANDLE token, int infoClass, void *info, uint32_t length, uint32_t *returnLength)
{
    (void)token;
    if (infoClass != 18)                    /* TokenElevationType only */
        return 0;
    if (returnLength)
        *returnLength = 4;
    if (!info || length < 4)
        return 0;
    *(int32_t *)info = geteuid() == 0 ? 2 : 1;  /* Full when root, else Default */
    return 1;
}

/* ---- shell32, shlwapi: no Windows file associations or icon resources here ---- */

unsigned int ExtractIconExA(const char *file, int index, HANDLE *large, HANDLE *small, unsigned int n)
{
    (void)file; (void)index; (void)large; (void)small; (void)n;
    return 0;
}

BOOL DestroyIcon(HANDLE icon) { (void)icon; return 0; /* user32: ExtractIconExA gives no icon to destroy */ }

int32_t AssocQueryStringA(int flags, int str, const char *assoc, const char *extra, char *out, uint32_t *outLen)
{
    (void)flags; (void)str; (void)assoc; (void)extra; (void)out; (void)outLen;
    return (int32_t)0x80070483;             /* HRESULT_FROM_WIN32(ERROR_NO_ASSOCIATION) */
}

/* ---- winspool.drv, comdlg32: no Windows printer driver or dialog here ---- */

int DocumentPropertiesW(HANDLE hWnd, HANDLE printer, const uint16_t *device, void *out, void *in, uint32_t mode)
{
    (void)hWnd; (void)printer; (void)device; (void)out; (void)in; (void)mode;
    return -1;
}

int DeviceCapabilitiesA(const char *device, const char *port, uint16_t capability, char *output, const void *devMode)
{
    (void)device; (void)port; (void)capability; (void)output; (void)devMode;
    return -1;
}

BOOL PrintDlgA(void *pd) { (void)pd; return 0; }
