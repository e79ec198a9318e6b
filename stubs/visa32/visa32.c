/* Stand-in for the native NI-VISA library visa32.dll, which no package registry serves: only the
 * functions that visa32cs P/Invokes on the program's paths. GPIB primary address N
 * ("GPIB0::N::INSTR") is TCP port VISA_PORT_BASE + N on VISA_HOST (environment settings; defaults
 * 5000 and 127.0.0.1). A write goes as one line ending in LF; a reply comes back as an IEEE 488.2
 * definite-length block #<n><length><bytes>, which viRead hands on in pieces of the caller's size.
 * Built to libvisa32.so beside the program; Mono maps DllImport("visa32.dll") to it. */
#include <netdb.h>
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <unistd.h>

#define VI_SUCCESS 0
#define VI_SUCCESS_MAX_CNT 0x3FFF0006
#define VI_ERROR_INV_OBJECT ((int)0xBFFF000E)
#define VI_ERROR_RSRC_NFOUND ((int)0xBFFF0011)
#define VI_ERROR_TMO ((int)0xBFFF0015)
#define VI_ERROR_NSUP_ATTR ((int)0xBFFF001D)
#define VI_ERROR_IO ((int)0xBFFF003E)
#define VI_ERROR_CONN_LOST ((int)0xBFFF00A6)
#define VI_ATTR_TERMCHAR 0x3FFF0018
#define VI_ATTR_TMO_VALUE 0x3FFF001A
#define VI_ATTR_TERMCHAR_EN 0x3FFF0038

#define RESOURCE_MANAGER 1
#define MAX_SESSIONS 64

struct session {
    int fd;              /* 0: free */
    uint32_t timeout;    /* ms; 0xFFFFFFFF waits for ever */
    uint32_t remaining;  /* bytes of the current reply not yet read */
    uint32_t termchar, termchar_en;
};

static struct session sessions[MAX_SESSIONS];

/* Session handles are 2 + index, so 0 and the resource manager's 1 are never one. */
static struct session *find(uint32_t vi)
{
    if (vi < 2 || vi >= 2 + MAX_SESSIONS || sessions[vi - 2].fd == 0) return NULL;
    return &sessions[vi - 2];
}

static const char *setting(const char *name, const char *fallback)
{
    const char *value = getenv(name);
    return value && *value ? value : fallback;
}

int viOpenDefaultRM(uintptr_t *rm)
{
    *rm = RESOURCE_MANAGER;
    return VI_SUCCESS;
}

int viOpen(uint32_t rm, const char *name, uint32_t mode, uint32_t timeout, uintptr_t *vi)
{
    const char *colons = strstr(name, "::");
    struct addrinfo hints = {0}, *address;
    char port[16];
    int index, fd;
    (void)mode; (void)timeout;
    if (rm != RESOURCE_MANAGER) return VI_ERROR_INV_OBJECT;
    if (!colons) return VI_ERROR_RSRC_NFOUND;
    for (index = 0; index < MAX_SESSIONS && sessions[index].fd != 0; index++) {}
    if (index == MAX_SESSIONS) return VI_ERROR_RSRC_NFOUND;
    snprintf(port, sizeof port, "%d", atoi(setting("VISA_PORT_BASE", "5000")) + atoi(colons + 2));
    hints.ai_family = AF_INET;
    hints.ai_socktype = SOCK_STREAM;
    if (getaddrinfo(setting("VISA_HOST", "127.0.0.1"), port, &hints, &address) != 0) return VI_ERROR_RSRC_NFOUND;
    fd = socket(address->ai_family, address->ai_socktype, 0);
    if (fd < 0 || connect(fd, address->ai_addr, address->ai_addrlen) != 0) {
        if (fd >= 0) close(fd);
        freeaddrinfo(address);
        return VI_ERROR_RSRC_NFOUND;
    }
    freeaddrinfo(address);
    sessions[index] = (struct session){fd, 2000, 0, '\n', 0};
    *vi = 2 + index;
    return VI_SUCCESS;
}

int viClose(uint32_t vi)
{
    struct session *s = find(vi);
    if (vi == RESOURCE_MANAGER) return VI_SUCCESS;
    if (!s) return VI_ERROR_INV_OBJECT;
    close(s->fd);
    s->fd = 0;
    return VI_SUCCESS;
}

int viWrite(uint32_t vi, const unsigned char *buf, uint32_t count, uint32_t *written)
{
    struct session *s = find(vi);
    uint32_t done = 0;
    if (!s) return VI_ERROR_INV_OBJECT;
    while (done < count) {
        ssize_t n = send(s->fd, buf + done, count - done, MSG_NOSIGNAL);
        if (n <= 0) return VI_ERROR_IO;
        done += n;
    }
    if ((count == 0 || buf[count - 1] != '\n') && send(s->fd, "\n", 1, MSG_NOSIGNAL) != 1) return VI_ERROR_IO;
    *written = done;
    return VI_SUCCESS;
}

/* Reads exactly count bytes; VI_ERROR_TMO when none arrive within the session's timeout. */
static int receive(struct session *s, unsigned char *buf, uint32_t count)
{
    uint32_t done = 0;
    while (done < count) {
        struct pollfd p = {s->fd, POLLIN, 0};
        ssize_t n;
        if (poll(&p, 1, s->timeout == 0xFFFFFFFF ? -1 : (int)s->timeout) <= 0) return VI_ERROR_TMO;
        n = recv(s->fd, buf + done, count - done, 0);
        if (n <= 0) return VI_ERROR_CONN_LOST;
        done += n;
    }
    return VI_SUCCESS;
}

int viRead(uint32_t vi, unsigned char *buf, uint32_t count, uint32_t *read)
{
    struct session *s = find(vi);
    unsigned char head[12] = {0};
    int status;
    uint32_t n;
    if (!s) return VI_ERROR_INV_OBJECT;
    *read = 0;
    if (s->remaining == 0) {
        /* A new reply: its block header gives the length. */
        if ((status = receive(s, head, 2)) != VI_SUCCESS) return status;
        if (head[0] != '#' || head[1] < '1' || head[1] > '9') return VI_ERROR_IO;
        if ((status = receive(s, head + 2, head[1] - '0')) != VI_SUCCESS) return status;
        s->remaining = (uint32_t)strtoul((char *)head + 2, NULL, 10);
        if (s->remaining == 0) return VI_SUCCESS;
    }
    n = count < s->remaining ? count : s->remaining;
    if ((status = receive(s, buf, n)) != VI_SUCCESS) return status;
    s->remaining -= n;
    *read = n;
    return s->remaining > 0 ? VI_SUCCESS_MAX_CNT : VI_SUCCESS;
}

/* Device clear: discards reply bytes not yet read. */
int viClear(uint32_t vi)
{
    struct session *s = find(vi);
    unsigned char scrap[4096];
    struct pollfd p;
    if (!s) return VI_ERROR_INV_OBJECT;
    p = (struct pollfd){s->fd, POLLIN, 0};
    while (poll(&p, 1, 20) > 0 && recv(s->fd, scrap, sizeof scrap, 0) > 0) {}
    s->remaining = 0;
    return VI_SUCCESS;
}

int viSetAttribute(uint32_t vi, uint32_t attribute, uint32_t value)
{
    struct session *s = find(vi);
    if (!s) return VI_ERROR_INV_OBJECT;
    switch (attribute) {
    case VI_ATTR_TMO_VALUE: s->timeout = value; return VI_SUCCESS;
    case VI_ATTR_TERMCHAR: s->termchar = value; return VI_SUCCESS;
    case VI_ATTR_TERMCHAR_EN: s->termchar_en = value; return VI_SUCCESS;
    }
    return VI_ERROR_NSUP_ATTR;
}

int viGetAttribute(uint32_t vi, uint32_t attribute, uintptr_t *value)
{
    struct session *s = find(vi);
    if (!s) return VI_ERROR_INV_OBJECT;
    switch (attribute) {
    case VI_ATTR_TMO_VALUE: *value = s->timeout; return VI_SUCCESS;
    case VI_ATTR_TERMCHAR: *value = s->termchar; return VI_SUCCESS;
    case VI_ATTR_TERMCHAR_EN: *value = s->termchar_en; return VI_SUCCESS;
    }
    return VI_ERROR_NSUP_ATTR;
}
