/*
 * A stand-in for Windows' user32.dll for running the program under Mono on Linux. It is not
 * the real user32: it holds only the calls the program makes, working on a model desktop.
 *
 * The desktop is a folder: $WIN32_DESKTOP, or /tmp/win32-desktop. Each window is one text file
 * in it named by its handle in decimal (e.g. "4096"), holding "key=value" lines:
 *   parent=<handle of the parent window, 0 for a top-level window>
 *   class=<window class>
 *   title=<window title>
 *   text=<what WM_GETTEXT reads: the control's text, a browser window's current URL>
 *   dde=<DDE service name, e.g. IExplore; empty for none>
 * Other programs (the browser stand-ins) create these files. Windows are listed in ascending
 * handle order; files whose name is not a number are not windows.
 *
 * DDE: DdeConnect joins the first top-level window whose dde value is the service (case
 * ignored). XTYP_REQUEST on topic WWW_GetWindowInfo answers "<text>","<title>" (with a NUL)
 * in CP932 (Shift_JIS), as a browser on Japanese Windows answers in the system code page,
 * WWW_OpenURL sets the window's text and title to the URL in the item ("url",,... : the
 * browser goes to the page, and the URL stands for its title) and answers the window id (the
 * handle as 4 bytes), WWW_Activate answers the window id. Every transaction is appended to
 * <desktop>/dde.log as "service<TAB>topic<TAB>item". keybd_event appends "vk<TAB>flags" (both
 * decimal) to <desktop>/keys.log. The other calls act on nothing.
 * Other ANSI strings are UTF-8 here.
 */
#include <dirent.h>
#include <iconv.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef intptr_t HWND;
typedef int (*EnumProc)(HWND hwnd, intptr_t lParam);

#define WM_GETTEXT 0x0D
#define XTYP_REQUEST 0x20B0

struct window {
    HWND parent;
    char *cls, *title, *text, *dde;
};

static const char *desktop(void)
{
    const char *dir = getenv("WIN32_DESKTOP");
    return dir && *dir ? dir : "/tmp/win32-desktop";
}

static void window_path(char *path, size_t size, HWND hwnd)
{
    snprintf(path, size, "%s/%ld", desktop(), (long)hwnd);
}

static void free_window(struct window *w)
{
    free(w->cls);
    free(w->title);
    free(w->text);
    free(w->dde);
}

/* Reads the window's file; returns 0 when there is no such window. */
static int read_window(HWND hwnd, struct window *w)
{
    char path[4096];
    window_path(path, sizeof path, hwnd);
    FILE *f = hwnd > 0 ? fopen(path, "r") : NULL;
    if (!f)
        return 0;
    memset(w, 0, sizeof *w);
    char *line = NULL;
    size_t cap = 0;
    ssize_t len;
    while ((len = getline(&line, &cap, f)) >= 0) {
        while (len > 0 && (line[len - 1] == '\n' || line[len - 1] == '\r'))
            line[--len] = '\0';
        char *value = strchr(line, '=');
        if (!value)
            continue;
        *value++ = '\0';
        char **field = !strcmp(line, "class") ? &w->cls
                     : !strcmp(line, "title") ? &w->title
                     : !strcmp(line, "text")  ? &w->text
                     : !strcmp(line, "dde")   ? &w->dde : NULL;
        if (!strcmp(line, "parent"))
            w->parent = (HWND)strtoll(value, NULL, 10);
        else if (field) {
            free(*field);
            *field = strdup(value);
        }
    }
    free(line);
    fclose(f);
    char **fields[] = { &w->cls, &w->title, &w->text, &w->dde };
    for (int i = 0; i < 4; i++)
        if (!*fields[i])
            *fields[i] = strdup("");
    return 1;
}

static int by_handle(const void *a, const void *b)
{
    HWND x = *(const HWND *)a, y = *(const HWND *)b;
    return (x > y) - (x < y);
}

/* All windows in ascending handle order, with their parents in *parents; returns the count. */
static int list_windows(HWND **hwnds, HWND **parents)
{
    int n = 0;
    *hwnds = NULL;
    DIR *dir = opendir(desktop());
    struct dirent *e;
    while (dir && (e = readdir(dir))) {
        const char *name = e->d_name;
        if (!*name || strspn(name, "0123456789") != strlen(name))
            continue;
        HWND hwnd = (HWND)strtoll(name, NULL, 10);
        if (hwnd <= 0)
            continue;
        *hwnds = realloc(*hwnds, (n + 1) * sizeof(HWND));
        (*hwnds)[n++] = hwnd;
    }
    if (dir)
        closedir(dir);
    qsort(*hwnds, n, sizeof(HWND), by_handle);
    *parents = malloc((n + 1) * sizeof(HWND));
    for (int i = 0; i < n; i++) {
        struct window w;
        (*parents)[i] = -1; /* gone since the listing */
        if (read_window((*hwnds)[i], &w)) {
            (*parents)[i] = w.parent;
            free_window(&w);
        }
    }
    return n;
}

/* Copies s into buf of size bytes with a NUL, cut short at a UTF-8 character boundary when it
   does not fit; returns the bytes copied before the NUL. */
static int copy_out(char *buf, int size, const char *s)
{
    if (!buf || size <= 0)
        return 0;
    size_t len = strlen(s);
    if (len > (size_t)size - 1) {
        len = size - 1;
        while (len > 0 && ((unsigned char)s[len] & 0xC0) == 0x80)
            len--;
    }
    memcpy(buf, s, len);
    buf[len] = '\0';
    return (int)len;
}

static void append_log(const char *name, const char *line)
{
    char path[4096];
    mkdir(desktop(), 0777);
    snprintf(path, sizeof path, "%s/%s", desktop(), name);
    FILE *f = fopen(path, "a");
    if (f) {
        fputs(line, f);
        fclose(f);
    }
}

/* ---- Windows ---- */

/* Calls proc for each top-level window until it returns 0. */
int EnumWindows(EnumProc proc, intptr_t lParam)
{
    HWND *hwnds, *parents;
    int n = list_windows(&hwnds, &parents), go = 1;
    for (int i = 0; i < n && go; i++)
        if (parents[i] == 0)
            go = proc(hwnds[i], lParam) != 0;
    free(hwnds);
    free(parents);
    return go;
}

/* Adds the descendants of parent to out in the order Windows visits them: each child, then its
   own children. */
static int add_descendants(HWND parent, const HWND *hwnds, const HWND *parents, int n,
                           HWND *out, int count, int depth)
{
    for (int i = 0; i < n && count < n && depth < 64; i++) {
        if (parents[i] == parent && hwnds[i] != parent) {
            out[count++] = hwnds[i];
            count = add_descendants(hwnds[i], hwnds, parents, n, out, count, depth + 1);
        }
    }
    return count;
}

/* Calls proc for every descendant of parent until it returns 0; with parent 0, as
   EnumWindows. */
int EnumChildWindows(HWND parent, EnumProc proc, intptr_t lParam)
{
    if (parent == 0)
        return EnumWindows(proc, lParam);
    HWND *hwnds, *parents;
    int n = list_windows(&hwnds, &parents);
    HWND *children = malloc((n + 1) * sizeof(HWND));
    int count = add_descendants(parent, hwnds, parents, n, children, 0, 0);
    for (int i = 0; i < count && proc(children[i], lParam) != 0; i++)
        ;
    free(children);
    free(hwnds);
    free(parents);
    return 1;
}

/* The first child of parent (0: a top-level window) after childAfter whose class and title are
   the ones given (NULL: any; case ignored), or 0. */
HWND FindWindowExA(HWND parent, HWND childAfter, const char *cls, const char *title)
{
    HWND *hwnds, *parents, found = 0;
    int n = list_windows(&hwnds, &parents);
    for (int i = 0; i < n && !found; i++) {
        struct window w;
        if (parents[i] != parent || (childAfter && hwnds[i] <= childAfter)
            || !read_window(hwnds[i], &w))
            continue;
        if ((!cls || !strcasecmp(cls, w.cls)) && (!title || !strcasecmp(title, w.title)))
            found = hwnds[i];
        free_window(&w);
    }
    free(hwnds);
    free(parents);
    return found;
}

int GetWindowTextA(HWND hwnd, char *buf, int size)
{
    struct window w;
    if (!read_window(hwnd, &w))
        return copy_out(buf, size, "");
    int len = copy_out(buf, size, w.title);
    free_window(&w);
    return len;
}

int GetClassNameA(HWND hwnd, char *buf, int size)
{
    struct window w;
    if (!read_window(hwnd, &w))
        return copy_out(buf, size, "");
    int len = copy_out(buf, size, w.cls);
    free_window(&w);
    return len;
}

/* Only WM_GETTEXT: copies the window's text (not its title) into the lParam buffer of wParam
   bytes. Anything else answers 0. */
intptr_t SendMessageA(HWND hwnd, int msg, intptr_t wParam, char *lParam)
{
    struct window w;
    if (msg != WM_GETTEXT)
        return 0;
    if (!read_window(hwnd, &w))
        return copy_out(lParam, (int)wParam, "");
    int len = copy_out(lParam, (int)wParam, w.text);
    free_window(&w);
    return len;
}

static int window_exists(HWND hwnd)
{
    struct window w;
    if (!read_window(hwnd, &w))
        return 0;
    free_window(&w);
    return 1;
}

/* Declared As Long (64 bits) in the program. */
int64_t SetForegroundWindow(HWND hwnd)
{
    return window_exists(hwnd);
}

int ShowWindowAsync(HWND hwnd, int cmdShow)
{
    return window_exists(hwnd);
}

/* No window is ever minimized. */
int IsIconic(HWND hwnd)
{
    return 0;
}

/* No message is ever queued. */
int PeekMessageA(void *msg, void *hwnd, uint32_t filterMin, uint32_t filterMax, uint32_t remove)
{
    return 0;
}

void keybd_event(unsigned char vk, unsigned char scan, int flags, int extraInfo)
{
    char line[64];
    snprintf(line, sizeof line, "%u\t%d\n", vk, flags);
    append_log("keys.log", line);
}

/* ---- DDE client ---- */

#define MAX_STRINGS 256

static uint32_t last_instance;
static char *strings[MAX_STRINGS]; /* string handle h is strings[h - 1] */

struct conversation {
    HWND hwnd;
    char *service, *topic;
};

struct data {
    uint32_t size;
    unsigned char bytes[];
};

static const char *string_of(intptr_t hsz)
{
    return hsz > 0 && hsz <= MAX_STRINGS ? strings[hsz - 1] : NULL;
}

uint32_t DdeInitializeA(uint32_t *instance, uint32_t callback, uint32_t flags, uint32_t reserved)
{
    if (*instance == 0)
        *instance = ++last_instance;
    return 0;
}

int DdeUninitialize(uint32_t instance)
{
    return 1;
}

intptr_t DdeCreateStringHandleA(uint32_t instance, const char *s, int codePage)
{
    for (int i = 0; s && i < MAX_STRINGS; i++) {
        if (!strings[i]) {
            strings[i] = strdup(s);
            return i + 1;
        }
    }
    return 0;
}

int DdeFreeStringHandle(uint32_t instance, intptr_t hsz)
{
    if (!string_of(hsz))
        return 0;
    free(strings[hsz - 1]);
    strings[hsz - 1] = NULL;
    return 1;
}

struct conversation *DdeConnect(uint32_t instance, intptr_t hszService, intptr_t hszTopic,
                                void *context)
{
    const char *service = string_of(hszService), *topic = string_of(hszTopic);
    if (!service || !topic)
        return NULL;
    HWND *hwnds, *parents, found = 0;
    int n = list_windows(&hwnds, &parents);
    for (int i = 0; i < n && !found; i++) {
        struct window w;
        if (parents[i] != 0 || !read_window(hwnds[i], &w))
            continue;
        if (*w.dde && !strcasecmp(w.dde, service))
            found = hwnds[i];
        free_window(&w);
    }
    free(hwnds);
    free(parents);
    if (!found)
        return NULL;
    struct conversation *c = malloc(sizeof *c);
    c->hwnd = found;
    c->service = strdup(service);
    c->topic = strdup(topic);
    return c;
}

int DdeDisconnect(struct conversation *c)
{
    if (!c)
        return 0;
    free(c->service);
    free(c->topic);
    free(c);
    return 1;
}

static struct data *make_data(const void *bytes, uint32_t size)
{
    struct data *d = malloc(sizeof *d + size);
    d->size = size;
    memcpy(d->bytes, bytes, size);
    return d;
}

/* Rewrites the window's file with its text set to url and its title to title_now, keeping its
   other lines. */
static void go_to_page(HWND hwnd, const char *url, const char *title_now)
{
    char path[4096], tmp[4200];
    window_path(path, sizeof path, hwnd);
    snprintf(tmp, sizeof tmp, "%s/.%ld.tmp", desktop(), (long)hwnd);
    FILE *in = fopen(path, "r");
    FILE *out = in ? fopen(tmp, "w") : NULL;
    if (!out) {
        if (in)
            fclose(in);
        return;
    }
    char *line = NULL;
    size_t cap = 0;
    int title = 0, text = 0;
    while (getline(&line, &cap, in) >= 0) {
        if (!strncmp(line, "title=", 6) && !title++)
            fprintf(out, "title=%s\n", title_now);
        else if (!strncmp(line, "text=", 5) && !text++)
            fprintf(out, "text=%s\n", url);
        else if (strncmp(line, "title=", 6) && strncmp(line, "text=", 5))
            fprintf(out, "%s%s", line, strchr(line, '\n') ? "" : "\n");
    }
    if (!title)
        fprintf(out, "title=%s\n", title_now);
    if (!text)
        fprintf(out, "text=%s\n", url);
    free(line);
    fclose(in);
    fclose(out);
    rename(tmp, path);
}

struct data *DdeClientTransaction(unsigned char pData, uint32_t cbData, struct conversation *c,
                                  intptr_t hszItem, uint32_t format, uint32_t type,
                                  uint32_t timeout, void *result)
{
    if (!c)
        return NULL;
    const char *item = string_of(hszItem) ? string_of(hszItem) : "";
    size_t len = strlen(c->service) + strlen(c->topic) + strlen(item) + 4;
    char *logline = malloc(len);
    snprintf(logline, len, "%s\t%s\t%s\n", c->service, c->topic, item);
    append_log("dde.log", logline);
    free(logline);

    struct window w;
    if (type != XTYP_REQUEST || !read_window(c->hwnd, &w))
        return NULL;
    uint32_t id = (uint32_t)c->hwnd;
    struct data *d = NULL;
    if (!strcasecmp(c->topic, "WWW_GetWindowInfo")) {
        size_t size = strlen(w.text) + strlen(w.title) + 6;
        char *answer = malloc(size), *cp932 = calloc(1, size), *in = answer, *out = cp932;
        snprintf(answer, size, "\"%s\",\"%s\"", w.text, w.title);
        /* CF_TEXT in CP932, which is never longer than the UTF-8 it comes from. */
        size_t left = strlen(answer), room = size - 1;
        iconv_t cd = iconv_open("CP932//TRANSLIT", "UTF-8");
        iconv(cd, &in, &left, &out, &room);
        iconv_close(cd);
        d = make_data(cp932, (uint32_t)(out - cp932) + 1);
        free(cp932);
        free(answer);
    } else if (!strcasecmp(c->topic, "WWW_OpenURL")) {
        /* The item is "url",,0xFFFFFFFF,0x0,,, (the URL may also come unquoted). */
        char *url = strdup(item[0] == '"' ? item + 1 : item);
        url[strcspn(url, item[0] == '"' ? "\"" : ",")] = '\0';
        /* The page's URL stands for its title: the old URL in the title is replaced, so the
           browser's own part of the title stays. */
        const char *at = *w.text ? strstr(w.title, w.text) : NULL;
        size_t size = strlen(w.title) + strlen(url) + 1;
        char *title = malloc(size);
        if (at)
            snprintf(title, size, "%.*s%s%s", (int)(at - w.title), w.title, url, at + strlen(w.text));
        else
            snprintf(title, size, "%s", url);
        go_to_page(c->hwnd, url, title);
        free(title);
        free(url);
        d = make_data(&id, sizeof id);
    } else if (!strcasecmp(c->topic, "WWW_Activate")) {
        d = make_data(&id, sizeof id);
    }
    free_window(&w);
    return d;
}

/* Copies up to max bytes from offset into dst and returns how many; with dst NULL, returns the
   size of the data. */
uint32_t DdeGetData(struct data *d, unsigned char *dst, uint32_t max, uint32_t offset)
{
    if (!d)
        return 0;
    if (!dst)
        return d->size;
    if (offset >= d->size)
        return 0;
    uint32_t n = d->size - offset < max ? d->size - offset : max;
    memcpy(dst, d->bytes + offset, n);
    return n;
}

int DdeFreeDataHandle(struct data *d)
{
    int ok = d != NULL;
    free(d);
    return ok;
}
