/*
 * Stand-in for the Windows system libraries that the programs P/Invoke and Mono does not provide:
 * coredll.dll (Windows CE: GetDeviceUniqueID, CreateMutex, ReleaseMutex), wininet.dll
 * (InternetGetConnectedState), kernel32.dll's GetPrivateProfileStringA, user32's focus and key
 * injection calls and shell32's SHGetSpecialFolderPath. Built by the machine's gcc into
 * libnorbetia_host.so (stubs/NativeHost/NativeHost.targets) and mapped by a Mono <dllmap> in each
 * program's or library's .config. Each function does the work on this machine's own data.
 */
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/file.h>
#include <unistd.h>

#define S_OK 0
#define E_INVALIDARG ((int32_t)0x80070057)
#define HRESULT_INSUFFICIENT_BUFFER ((int32_t)0x8007007A)
#define ERROR_ALREADY_EXISTS 183

/* ---- SHA-1 (FIPS 180-1), for GetDeviceUniqueID ---- */
typedef struct { uint32_t h[5]; uint64_t len; uint8_t buf[64]; size_t n; } sha1_ctx;

static uint32_t rol(uint32_t x, int s) { return (x << s) | (x >> (32 - s)); }

static void sha1_block(sha1_ctx *c, const uint8_t *p)
{
    uint32_t w[80], a, b, d, e, f, k, t, cc;
    int i;
    for (i = 0; i < 16; i++)
        w[i] = (uint32_t)p[4 * i] << 24 | (uint32_t)p[4 * i + 1] << 16 | (uint32_t)p[4 * i + 2] << 8 | p[4 * i + 3];
    for (i = 16; i < 80; i++)
        w[i] = rol(w[i - 3] ^ w[i - 8] ^ w[i - 14] ^ w[i - 16], 1);
    a = c->h[0]; b = c->h[1]; cc = c->h[2]; d = c->h[3]; e = c->h[4];
    for (i = 0; i < 80; i++) {
        if (i < 20) { f = (b & cc) | (~b & d); k = 0x5A827999; }
        else if (i < 40) { f = b ^ cc ^ d; k = 0x6ED9EBA1; }
        else if (i < 60) { f = (b & cc) | (b & d) | (cc & d); k = 0x8F1BBCDC; }
        else { f = b ^ cc ^ d; k = 0xCA62C1D6; }
        t = rol(a, 5) + f + e + k + w[i];
        e = d; d = cc; cc = rol(b, 30); b = a; a = t;
    }
    c->h[0] += a; c->h[1] += b; c->h[2] += cc; c->h[3] += d; c->h[4] += e;
}

static void sha1_init(sha1_ctx *c)
{
    c->h[0] = 0x67452301; c->h[1] = 0xEFCDAB89; c->h[2] = 0x98BADCFE; c->h[3] = 0x10325476; c->h[4] = 0xC3D2E1F0;
    c->len = 0; c->n = 0;
}

static void sha1_update(sha1_ctx *c, const uint8_t *p, size_t n)
{
    c->len += n;
    while (n--) {
        c->buf[c->n++] = *p++;
        if (c->n == 64) { sha1_block(c, c->buf); c->n = 0; }
    }
}

static void sha1_final(sha1_ctx *c, uint8_t out[20])
{
    uint64_t bits = c->len * 8;
    uint8_t pad = 0x80, zero = 0, l[8];
    int i;
    sha1_update(c, &pad, 1);
    while (c->n != 56) sha1_update(c, &zero, 1);
    for (i = 0; i < 8; i++) l[i] = (uint8_t)(bits >> (56 - 8 * i));
    sha1_update(c, l, 8);
    for (i = 0; i < 20; i++) out[i] = (uint8_t)(c->h[i / 4] >> (24 - 8 * (i % 4)));
}

/* ---- coredll.dll ---- */

/* The device's own ID is this machine's systemd/D-Bus machine ID. As on Windows CE, the ID handed to
 * a program is the SHA-1 of the device ID and the program's application data (20 bytes), so it stays
 * the same on one machine and differs between application data. */
int32_t GetDeviceUniqueID(const uint8_t *appdata, int32_t cbAppData, int32_t version, uint8_t *out, int32_t *pcbOut)
{
    char id[128] = { 0 };
    FILE *f;
    sha1_ctx c;
    uint8_t digest[20];

    if (pcbOut == NULL || version != 1 || cbAppData < 0)
        return E_INVALIDARG;
    if (out == NULL || *pcbOut < 20) {
        *pcbOut = 20;
        return HRESULT_INSUFFICIENT_BUFFER;
    }
    f = fopen("/etc/machine-id", "r");
    if (f == NULL) f = fopen("/var/lib/dbus/machine-id", "r");
    if (f == NULL) return E_INVALIDARG;
    if (fgets(id, sizeof id, f) == NULL) id[0] = 0;
    fclose(f);
    id[strcspn(id, "\r\n")] = 0;
    if (id[0] == 0) return E_INVALIDARG;

    sha1_init(&c);
    sha1_update(&c, (const uint8_t *)id, strlen(id));
    if (appdata != NULL && cbAppData > 0) sha1_update(&c, appdata, (size_t)cbAppData);
    sha1_final(&c, digest);
    memcpy(out, digest, 20);
    *pcbOut = 20;
    return S_OK;
}

/* A named mutex shared by all processes of the machine: a lock file in the temp folder. While a
 * process holds its handle the file carries a shared lock; a new creator finds the mutex existing
 * when it cannot take the exclusive lock, and then reports ERROR_ALREADY_EXISTS (errno, which Mono
 * hands out as the last Win32 error), as CreateMutex does. */
intptr_t CreateMutex(void *attributes, int32_t initialOwner, const char *name)
{
    char path[4096];
    const char *tmp = getenv("TMPDIR");
    int fd, exists, i, n;

    (void)attributes; (void)initialOwner;
    if (tmp == NULL || tmp[0] == 0) tmp = "/tmp";
    n = snprintf(path, sizeof path, "%s/coredll_mutex_", tmp);
    for (i = 0; name != NULL && name[i] != 0 && n < (int)sizeof path - 1; i++)
        path[n++] = (name[i] == '/' || name[i] == '\\') ? '_' : name[i];
    path[n] = 0;

    fd = open(path, O_RDWR | O_CREAT, 0666);
    if (fd < 0) return 0;
    exists = flock(fd, LOCK_EX | LOCK_NB) != 0;
    flock(fd, LOCK_SH);
    errno = exists ? ERROR_ALREADY_EXISTS : 0;
    return (intptr_t)fd + 1;
}

/* Gives up ownership; the mutex itself lives until the process ends, as with an open handle. */
int32_t ReleaseMutex(intptr_t handle)
{
    errno = 0;
    return handle > 0;
}

/* ---- wininet.dll ---- */

#define INTERNET_CONNECTION_LAN 0x02
#define INTERNET_CONNECTION_OFFLINE 0x20
#define INTERNET_CONNECTION_CONFIGURED 0x40

/* Connected when the kernel's routing table has a default route over an interface other than
 * loopback. */
int32_t InternetGetConnectedState(int32_t *flags, int32_t reserved)
{
    char line[512], iface[64];
    unsigned long dest, mask;
    unsigned int rflags;
    int connected = 0;
    FILE *f = fopen("/proc/net/route", "r");

    (void)reserved;
    if (f != NULL) {
        while (fgets(line, sizeof line, f) != NULL) {
            if (sscanf(line, "%63s %lx %*x %x %*d %*d %*d %lx", iface, &dest, &rflags, &mask) == 4 &&
                dest == 0 && mask == 0 && (rflags & 1) && strcmp(iface, "lo") != 0)
                connected = 1;
        }
        fclose(f);
    }
    if (flags != NULL)
        *flags = connected ? (INTERNET_CONNECTION_LAN | INTERNET_CONNECTION_CONFIGURED) : INTERNET_CONNECTION_OFFLINE;
    return connected;
}

/* ---- kernel32.dll ---- */

static char *trim(char *s)
{
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) *--e = 0;
    return s;
}

/* Reads one value of an INI file (section and key compared without case); the default when the file,
 * section or key is missing. Returns the number of characters copied, without the terminating zero. */
int32_t GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *ret, int32_t size, const char *file)
{
    char line[4096], *s, *eq;
    const char *value = def != NULL ? def : "";
    char found[4096];
    int insection = 0;
    size_t n;
    FILE *f;

    if (ret == NULL || size <= 0) return 0;
    if (section != NULL && key != NULL && file != NULL && (f = fopen(file, "r")) != NULL) {
        while (fgets(line, sizeof line, f) != NULL) {
            s = trim(line);
            if (*s == '[') {
                char *end = strchr(s, ']');
                if (end != NULL) *end = 0;
                insection = strcasecmp(trim(s + 1), section) == 0;
            } else if (insection && *s != ';' && (eq = strchr(s, '=')) != NULL) {
                *eq = 0;
                if (strcasecmp(trim(s), key) == 0) {
                    snprintf(found, sizeof found, "%s", trim(eq + 1));
                    value = found;
                    break;
                }
            }
        }
        fclose(f);
    }
    n = strlen(value);
    if (n > (size_t)size - 1) n = (size_t)size - 1;
    memcpy(ret, value, n);
    ret[n] = 0;
    return (int32_t)n;
}

/* ---- user32.dll / coredll.dll: focus and key injection (022's CustomKeyboard and SendMyKeys) ----
 * Mono's Windows Forms keeps its own windows and focus; no native window has the focus here, so
 * GetFocus answers 0, messages to it go nowhere and injected key events are dropped. */

intptr_t GetFocus(void) { return 0; }

intptr_t SetFocus(intptr_t hwnd) { (void)hwnd; return 0; }

intptr_t SendMessage(intptr_t hwnd, uint32_t msg, intptr_t wparam, intptr_t lparam)
{
    (void)hwnd; (void)msg; (void)wparam; (void)lparam;
    return 0;
}

void keybd_event(uint8_t vk, uint8_t scan, int32_t flags, int32_t extra)
{
    (void)vk; (void)scan; (void)flags; (void)extra;
}

/* Virtual-key code of a character on a US layout: low byte the key, high byte 1 when Shift is needed;
 * -1 for a character that no key types. */
int16_t VkKeyScanW(uint16_t ch)
{
    if (ch >= 'a' && ch <= 'z') return (int16_t)(ch - 'a' + 'A');
    if (ch >= 'A' && ch <= 'Z') return (int16_t)(0x100 | ch);
    if ((ch >= '0' && ch <= '9') || ch == ' ' || ch == '\r' || ch == '\t' || ch == 8) return (int16_t)ch;
    return -1;
}

/* ---- shell32.dll / coredll.dll: special folders (041's licence file location) ----
 * Every folder is the user's data folder ($XDG_DATA_HOME, else $HOME/.local/share). */
int32_t SHGetSpecialFolderPath(intptr_t owner, char *path, int32_t csidl, int32_t create)
{
    const char *xdg = getenv("XDG_DATA_HOME"), *home = getenv("HOME");
    (void)owner; (void)csidl; (void)create;
    if (path == NULL) return 0;
    if (xdg != NULL && *xdg != 0) snprintf(path, 255, "%s", xdg);
    else snprintf(path, 255, "%s/.local/share", home != NULL ? home : "/tmp");
    return 1;
}
