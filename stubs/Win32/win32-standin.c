/* Stand-in for the Windows DLL functions that the program calls through Declare/DllImport
 * (user32: SetForegroundWindow, GetForegroundWindow, ShowWindow, GetWindowText; kernel32:
 * GetPrivateProfileStringA, named mutexes; advapi32: security descriptors), for Mono on X11: the assemblies that call them map the DLLs
 * here with a dllmap in their .dll.config. Window handles are the X11 windows that
 * Mono's Windows Forms gives as handles; libX11 is loaded when first needed. An INI file named
 * without a folder is looked for in the folder WINDIR names (none: not found). */
#include <dlfcn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef unsigned long XID;
typedef struct { int type; void *display; XID resourceid; unsigned long serial; unsigned char error_code, request_code, minor_code; } XErrorEvent;
typedef int (*XErrH)(void *, XErrorEvent *);
typedef struct { int x, y, width, height, border_width, depth; void *visual; XID root; int c_class, bit_gravity, win_gravity, backing_store;
	unsigned long backing_planes, backing_pixel; int save_under; XID colormap; int map_installed, map_state; long all_event_masks, your_event_mask, do_not_propagate_mask; int override_redirect; void *screen; } XWindowAttributes;

static struct {
	void *lib, *dpy;
	void *(*OpenDisplay)(const char *);
	int (*Raise)(void *, XID), (*Focus)(void *, XID, int, unsigned long), (*Sync)(void *, int), (*Unmap)(void *, XID), (*MapRaised)(void *, XID);
	int (*Iconify)(void *, XID, int), (*DefaultScreen)(void *), (*GetInputFocus)(void *, XID *, int *), (*FetchName)(void *, XID, char **), (*Free)(void *);
	int (*GetAttr)(void *, XID, XWindowAttributes *);
	int (*QueryTree)(void *, XID, XID *, XID *, XID **, unsigned int *);
	XErrH (*SetErrorHandler)(XErrH);
} x;
static int xerr;

static int on_error(void *d, XErrorEvent *e) { (void)d; (void)e; xerr = 1; return 0; }

static int x11(void)
{
	if (x.dpy) return 1;
	if (!x.lib && !(x.lib = dlopen("libX11.so.6", RTLD_NOW))) return 0;
#define F(n, s) *(void **)&x.n = dlsym(x.lib, s); if (!x.n) return 0;
	F(OpenDisplay, "XOpenDisplay") F(Raise, "XRaiseWindow") F(Focus, "XSetInputFocus") F(Sync, "XSync") F(Unmap, "XUnmapWindow")
	F(MapRaised, "XMapRaised") F(Iconify, "XIconifyWindow") F(DefaultScreen, "XDefaultScreen") F(GetInputFocus, "XGetInputFocus")
	F(FetchName, "XFetchName") F(Free, "XFree") F(GetAttr, "XGetWindowAttributes") F(SetErrorHandler, "XSetErrorHandler") F(QueryTree, "XQueryTree")
#undef F
	x.dpy = x.OpenDisplay(NULL);
	return x.dpy != NULL;
}

/* Runs the calls between begin/end with errors (a window that is gone) caught, not fatal. */
static XErrH begin(void) { xerr = 0; return x.SetErrorHandler(on_error); }
static int end(XErrH old) { x.Sync(x.dpy, 0); x.SetErrorHandler(old); return !xerr; }

int SetForegroundWindow(intptr_t h)
{
	if (!h || !x11()) return 0;
	XErrH old = begin();
	x.MapRaised(x.dpy, (XID)h);
	x.Raise(x.dpy, (XID)h);
	x.Focus(x.dpy, (XID)h, 2 /* RevertToParent */, 0 /* CurrentTime */);
	return end(old);
}

intptr_t GetForegroundWindow(void)
{
	XID w = 0; int revert;
	if (!x11()) return 0;
	XErrH old = begin();
	x.GetInputFocus(x.dpy, &w, &revert);
	end(old);
	return w > 1 ? (intptr_t)w : 0; /* None (0) and PointerRoot (1) are no window */
}

/* SW_HIDE 0 unmaps, SW_SHOWMINIMIZED 2 / SW_MINIMIZE 6 / SW_SHOWMINNOACTIVE 7 / SW_FORCEMINIMIZE 11
 * iconify, the others map and raise. The result: whether the window was visible before. */
int ShowWindow(intptr_t h, int nCmd)
{
	XWindowAttributes a;
	if (!h || !x11()) return 0;
	XErrH old = begin();
	int vis = x.GetAttr(x.dpy, (XID)h, &a) && a.map_state == 2 /* IsViewable */;
	if (nCmd == 0) x.Unmap(x.dpy, (XID)h);
	else if (nCmd == 2 || nCmd == 6 || nCmd == 7 || nCmd == 11) x.Iconify(x.dpy, (XID)h, x.DefaultScreen(x.dpy));
	else x.MapRaised(x.dpy, (XID)h);
	end(old);
	return vis;
}

/* The window title into buf (UTF-16, nMax units with the final 0); the characters copied. The
 * title is on the frame window that holds the handle's window: the parents are asked too. */
int GetWindowTextW(intptr_t h, uint16_t *buf, int nMax)
{
	char *name = NULL; int n = 0;
	if (nMax <= 0) return 0;
	buf[0] = 0;
	if (!h || !x11()) return 0;
	XErrH old = begin();
	XID w = (XID)h, root, parent, *kids;
	unsigned int nk;
	int ok = 0;
	for (int i = 0; i < 3 && w; i++) {
		if ((ok = x.FetchName(x.dpy, w, &name)) && name) break;
		if (!x.QueryTree(x.dpy, w, &root, &parent, &kids, &nk)) break;
		if (kids) x.Free(kids);
		w = parent == root ? 0 : parent;
	}
	end(old);
	if (!ok || !name) return 0;
	for (unsigned char *p = (unsigned char *)name; *p && n < nMax - 1; n++) {
		unsigned int c = *p++;
		if (c >= 0xC0 && c < 0xE0 && (*p & 0xC0) == 0x80) c = ((c & 0x1F) << 6) | (*p++ & 0x3F);
		else if (c >= 0xE0 && c < 0xF0 && (p[0] & 0xC0) == 0x80 && (p[1] & 0xC0) == 0x80) { c = ((c & 0x0F) << 12) | ((p[0] & 0x3F) << 6) | (p[1] & 0x3F); p += 2; }
		buf[n] = (uint16_t)c;
	}
	buf[n] = 0;
	x.Free(name);
	return n;
}
int GetWindowText(intptr_t h, uint16_t *buf, int nMax) { return GetWindowTextW(h, buf, nMax); }

static char *trim(char *s)
{
	while (isspace((unsigned char)*s)) s++;
	char *e = s + strlen(s);
	while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
	return s;
}

/* key of [section] in the INI file, else def; copied into ret (size with the final 0), the
 * characters copied. Names are compared without case; quotes around a value are dropped. */
int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *ret, int size, const char *file)
{
	char path[4096], line[4096];
	const char *val = def ? def : "";
	char found[4096];
	if (size <= 0) return 0;
	ret[0] = 0;
	if (!file || !section || !key) goto copy;
	if (!strchr(file, '/') && !strchr(file, '\\')) {
		const char *windir = getenv("WINDIR");
		if (!windir || !*windir) goto copy;
		snprintf(path, sizeof path, "%s/%s", windir, file);
	} else {
		snprintf(path, sizeof path, "%s", file);
		for (char *p = path; *p; p++) if (*p == '\\') *p = '/';
	}
	FILE *f = fopen(path, "r");
	if (!f) goto copy;
	int in = 0;
	while (fgets(line, sizeof line, f)) {
		char *s = trim(line);
		if (*s == '[') {
			char *e = strchr(s, ']');
			if (e) { *e = 0; in = strcasecmp(trim(s + 1), section) == 0; }
			continue;
		}
		char *eq = strchr(s, '=');
		if (!in || !eq || *s == ';') continue;
		*eq = 0;
		if (strcasecmp(trim(s), key) != 0) continue;
		char *v = trim(eq + 1);
		size_t n = strlen(v);
		if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) { v[n - 1] = 0; v++; }
		snprintf(found, sizeof found, "%s", v);
		val = found;
		break;
	}
	fclose(f);
copy:
	strncpy(ret, val, (size_t)size - 1);
	ret[size - 1] = 0;
	return (int)strlen(ret);
}

/* advapi32 (123 SBS): the security descriptor of its named mutexes; on this system any process
 * may open them, so the descriptor needs nothing and the calls succeed. */
int InitializeSecurityDescriptor(void *sd, int rev) { (void)sd; (void)rev; return 1; }
int SetSecurityDescriptorDacl(void *sd, int present, unsigned char dacl, int defaulted) { (void)sd; (void)present; (void)dacl; (void)defaulted; return 1; }

/* kernel32 named mutexes (123 SBS): a mutex is a lock file in the temp folder, held with flock;
 * its handle is the file descriptor. CreateMutexA reports ERROR_ALREADY_EXISTS (183) as the last
 * error when another process holds it; OpenMutexA finds it only while one does. */
#include <errno.h>
#include <fcntl.h>
#include <sys/file.h>
#include <unistd.h>
static void mutex_path(const char *name, char *path, size_t size)
{
	const char *tmp = getenv("TMPDIR");
	snprintf(path, size, "%s/%s.mutex", tmp && *tmp ? tmp : "/tmp", name ? name : "");
	for (char *p = path + strlen(tmp && *tmp ? tmp : "/tmp") + 1; *p; p++) if (*p == '\\' || *p == '/') *p = '_';
}
int CreateMutexA(int attr, int owner, const char *name)
{
	char path[1024];
	(void)attr;
	mutex_path(name, path, sizeof path);
	int fd = open(path, O_RDWR | O_CREAT, 0666);
	if (fd < 0) return 0;
	int held = flock(fd, LOCK_EX | LOCK_NB) != 0;
	if (!held && !owner) flock(fd, LOCK_UN);
	errno = held ? 183 : 0;
	return fd;
}
int OpenMutexA(int access, int inherit, const char *name)
{
	char path[1024];
	(void)access; (void)inherit;
	mutex_path(name, path, sizeof path);
	int fd = open(path, O_RDWR);
	if (fd < 0) return 0;
	if (flock(fd, LOCK_EX | LOCK_NB) == 0) { flock(fd, LOCK_UN); close(fd); errno = 2; return 0; }
	errno = 0;
	return fd;
}
int ReleaseMutex(int h) { return flock(h, LOCK_UN) == 0; }
int CloseHandle(int h) { return close(h) == 0; }
