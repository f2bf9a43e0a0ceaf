/*
 * Stand-in for the vendor's native driver DLLs and for the I-87H17W module behind them.
 * It is not the driver: it exports the calls that the four HTIO_SDK classes declare and
 * answers them from a module file named by the environment variable HTIO_MODULE, read
 * afresh on every call (README.md lists its keys). With no readable file no module is
 * wired, and the next call that finds one powers the module on again.
 *
 * Built twice by stubs.proj: the handle form (uart_Open/uart_Close; 002, 003, 006) and,
 * with -DPORT_NUMBER, the port-number form (Open_Com/Close_Com; 001).
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <math.h>
#include <time.h>

#define NOERR 0
#define timeout_er (-1)
#define para_mismatch_er (-98)
#define _ComPortNotOpen 8
#define _TimeOut 15
#define _UnderInputRange 19
#define _ExceedInputRange 20
#define ComInUseOrInvalid_Err 65533
#define CHANNELS 8
#define TEXT_SIZE 16
#define LIB_VERSION 0x0100

#ifdef PORT_NUMBER
typedef unsigned char port_t;
#define PORT_INDEX(p) (p)
#else
typedef intptr_t port_t;
#define HANDLE_BASE 0x1000
#define PORT_INDEX(h) ((h) - HANDLE_BASE)
#endif

/* The frames as the bindings marshal them (sequential, natural alignment). */
typedef struct {
    unsigned char preamble, delimeter, addr[5], cmd, data[255];
    unsigned short SdataLen;
} HTSendFrame;

typedef struct {
    unsigned char preamble, delimeter, addr[5], cmd, data[255];
    unsigned short Rdatalen, response_code;
} HTRecvFrame;

/* What the module file says, as of the last call. */
static struct {
    int address, checksum, rststa, initsta, dbsta, wdt_en, wdt_time;
    char name[TEXT_SIZE + 1], firmware[TEXT_SIZE + 1];
    float input[CHANNELS];
    short hart_len[256];            /* -1: the field device has no answer for that command */
    unsigned char hart_data[256][255];
} file;

/* The module's own state, from power-on. */
static struct {
    int powered, held, wdt_event;
    unsigned char wdt_en, wdt_time;
    float zero[CHANNELS], full[CHANNELS], hi[CHANNELS], lo[CHANNELS];
    struct timespec last_call;
    int sent[CHANNELS];
    HTSendFrame request[CHANNELS];
} mod;

static unsigned char open_ports[256];

static void copy_text(char *to, const char *from)
{
    size_t n = strcspn(from, "\r\n");
    if (n > TEXT_SIZE) n = TEXT_SIZE;
    memcpy(to, from, n);
    to[n] = 0;
}

/* Reads the module file; returns 0 when there is none. */
static int read_file(void)
{
    const char *path = getenv("HTIO_MODULE");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[2048], *p, *end;
    int i, cmd;

    if (!f) return 0;
    memset(&file, 0, sizeof file);
    memset(file.hart_len, 0xff, sizeof file.hart_len);
    while (fgets(line, sizeof line, f)) {
        if (sscanf(line, "address %d", &file.address) == 1 || sscanf(line, "checksum %d", &file.checksum) == 1
            || sscanf(line, "modrststa %d", &file.rststa) == 1 || sscanf(line, "modinitsta %d", &file.initsta) == 1
            || sscanf(line, "moddbsta %d", &file.dbsta) == 1
            || sscanf(line, "wdt %d %d", &file.wdt_en, &file.wdt_time) == 2) continue;
        if (!strncmp(line, "name ", 5)) copy_text(file.name, line + 5);
        else if (!strncmp(line, "firmware ", 9)) copy_text(file.firmware, line + 9);
        else if (!strncmp(line, "ch ", 3)) {
            for (i = 0, p = line + 3; i < CHANNELS; i++, p = end) file.input[i] = strtof(p, &end);
        } else if (sscanf(line, "hart %d", &cmd) == 1 && cmd >= 0 && cmd < 256) {
            strtol(line + 5, &p, 10);
            for (i = 0; i < 255; i++, p = end) {
                long b = strtol(p, &end, 16);
                if (end == p) break;
                file.hart_data[cmd][i] = (unsigned char)b;
            }
            file.hart_len[cmd] = (short)i;
        }
    }
    fclose(f);
    return 1;
}

/* Follows the wiring: powers the module off when the file is gone, on when it is back. */
static int wired(void)
{
    int i;

    if (!read_file()) {
        mod.powered = 0;
        return 0;
    }
    if (!mod.powered) {
        memset(&mod, 0, sizeof mod);
        mod.powered = 1;
        mod.wdt_en = (unsigned char)file.wdt_en;
        mod.wdt_time = (unsigned char)file.wdt_time;
        for (i = 0; i < CHANNELS; i++) {
            mod.zero[i] = 4;
            mod.full[i] = 20;
        }
        clock_gettime(CLOCK_MONOTONIC, &mod.last_call);
    }
    return 1;
}

/* The channel's value in mA, through its calibration points. */
static float value(int ch)
{
    return 4 + (file.input[ch] - mod.zero[ch]) * 16 / (mod.full[ch] - mod.zero[ch]);
}

static unsigned short hex(float v)
{
    long h = lroundf(v * 32767 / 20);
    if (h > 32767) h = 32767;
    if (h < -32768) h = -32768;
    return (unsigned short)h;
}

static int range(float v)
{
    return v < 4 ? _UnderInputRange : v > 20 ? _ExceedInputRange : NOERR;
}

static int port_is_open(port_t port)
{
    intptr_t i = PORT_INDEX(port);
    return i >= 0 && i < 256 && open_ports[i];
}

/* One call to the module: NOERR when it answers; it then ticks the watchdog and samples. */
static int reach(port_t port, short addr, short checksum)
{
    struct timespec now;
    double idle;
    int i, on = wired();

    if (!port_is_open(port)) return _ComPortNotOpen;
    if (!on || file.address != addr || file.checksum != checksum) return _TimeOut;
    clock_gettime(CLOCK_MONOTONIC, &now);
    idle = (now.tv_sec - mod.last_call.tv_sec) + (now.tv_nsec - mod.last_call.tv_nsec) / 1e9;
    if (mod.wdt_en && idle > mod.wdt_time / 10.0) mod.wdt_event = 1;
    mod.last_call = now;
    for (i = 0; i < CHANNELS; i++) {
        float v = value(i);
        if (!mod.held || v > mod.hi[i]) mod.hi[i] = v;
        if (!mod.held || v < mod.lo[i]) mod.lo[i] = v;
    }
    mod.held = 1;
    return NOERR;
}

#ifdef PORT_NUMBER
unsigned short Open_Com(unsigned char port, uint32_t baudrate, unsigned char data, unsigned char parity, unsigned char stop)
{
    wired();
    if (open_ports[port]) return ComInUseOrInvalid_Err;
    open_ports[port] = 1;
    return NOERR;
}

unsigned short Close_Com(unsigned char port)
{
    wired();
    if (!open_ports[port]) return _ComPortNotOpen;
    open_ports[port] = 0;
    return NOERR;
}
#else
/* Takes "COMn,baud,P,D,S" with no NUL after it, so it reads no further than the stop bits. */
intptr_t uart_Open(const char *par)
{
    char *end;
    long port;

    wired();
    if (strncmp(par, "COM", 3)) return -1;
    port = strtol(par + 3, &end, 10);
    if (end == par + 3 || port < 0 || port > 255 || *end != ',') return -1;
    strtol(end + 1, &end, 10);
    if (*end != ',' || !end[1] || !strchr("NEO", end[1]) || end[2] != ',' || end[3] < '5' || end[3] > '8'
        || end[4] != ',' || end[5] < '1' || end[5] > '2' || open_ports[port]) return -1;
    open_ports[port] = 1;
    return HANDLE_BASE + port;
}

short uart_Close(intptr_t handle)
{
    wired();
    if (!port_is_open(handle)) return 0;
    open_ports[PORT_INDEX(handle)] = 0;
    return 1;
}
#endif

static int text(port_t port, short addr, unsigned char *buf, short checksum, const char *s)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) strcpy((char *)buf, s);
    return r;
}

int hart_GetModuleName(port_t port, short addr, unsigned char *buf, short checksum, unsigned short timeout)
{
    return text(port, addr, buf, checksum, file.name);
}

int hart_GetFwVersion(port_t port, short addr, unsigned char *buf, short checksum, unsigned short timeout)
{
    return text(port, addr, buf, checksum, file.firmware);
}

static int status(port_t port, short addr, unsigned char *out, short checksum, const int *in)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) *out = (unsigned char)*in;
    return r;
}

int hart_GetModRstSta(port_t port, short addr, unsigned char *out, short checksum, unsigned short timeout)
{
    return status(port, addr, out, checksum, &file.rststa);
}

int hart_GetModInitSta(port_t port, short addr, unsigned char *out, short checksum, unsigned short timeout)
{
    return status(port, addr, out, checksum, &file.initsta);
}

int hart_GetModDBSta(port_t port, short addr, unsigned char *out, short checksum, unsigned short timeout)
{
    return status(port, addr, out, checksum, &file.dbsta);
}

int hart_Send(port_t port, short addr, HTSendFrame *frame, unsigned char ch, short checksum, unsigned short timeout)
{
    int r = ch < CHANNELS ? reach(port, addr, checksum) : para_mismatch_er;
    if (r == NOERR) {
        mod.request[ch] = *frame;
        mod.sent[ch] = 1;
    }
    return r;
}

/* The field device's answer to the last frame sent on ch, from the file's hart lines. */
int hart_Recv(port_t port, short addr, HTRecvFrame *frame, unsigned char ch, short checksum, unsigned short timeout)
{
    int r = ch < CHANNELS ? reach(port, addr, checksum) : para_mismatch_er;
    HTSendFrame *q;
    short n;

    if (r != NOERR) return r;
    if (!mod.sent[ch]) return timeout_er;
    mod.sent[ch] = 0;
    q = &mod.request[ch];
    n = file.hart_len[q->cmd];
    frame->preamble = q->preamble;
    frame->delimeter = q->delimeter | 0x04;
    memcpy(frame->addr, q->addr, sizeof q->addr);
    frame->cmd = q->cmd;
    if (n > 0) memcpy(frame->data, file.hart_data[q->cmd], n);
    frame->Rdatalen = (unsigned short)((n < 0 ? 0 : n) + 2);
    frame->response_code = n < 0 ? 64 : 0;
    return NOERR;
}

int hart_GetWDTStatus(port_t port, short addr, unsigned short *out, short checksum, unsigned short timeout)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) *out = (unsigned short)((mod.wdt_en ? 0x80 : 0) | (mod.wdt_event ? 0x04 : 0));
    return r;
}

int hart_RstWDTStatus(port_t port, short addr, short checksum, unsigned short timeout)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) mod.wdt_event = 0;
    return r;
}

int hart_GetWDTConfig(port_t port, short addr, unsigned char *en, unsigned char *times, short checksum, unsigned short timeout)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) {
        *en = mod.wdt_en;
        *times = mod.wdt_time;
    }
    return r;
}

int hart_SetWDTConfig(port_t port, short addr, unsigned char en, unsigned char times, short checksum, unsigned short timeout)
{
    int r = reach(port, addr, checksum);
    if (r == NOERR) {
        mod.wdt_en = en;
        mod.wdt_time = times;
    }
    return r;
}

/* Takes the channel's present input as its 4 mA (zero) or 20 mA (full) point. */
static int calibrate(port_t port, short addr, unsigned char ch, short checksum, float *point)
{
    int r = ch < CHANNELS ? reach(port, addr, checksum) : para_mismatch_er;
    if (r == NOERR) point[ch] = file.input[ch];
    return r;
}

int hart_SetZeroCal(port_t port, short addr, unsigned char ch, short checksum, unsigned short timeout)
{
    return calibrate(port, addr, ch, checksum, mod.zero);
}

int hart_SetFullCal(port_t port, short addr, unsigned char ch, short checksum, unsigned short timeout)
{
    return calibrate(port, addr, ch, checksum, mod.full);
}

/* The held values that HLState picks: 1 the highest, 0 the lowest. */
static float *held(unsigned char hl)
{
    return hl ? mod.hi : mod.lo;
}

int hart_ClrAllChHLVal(port_t port, short addr, unsigned char hl, short checksum, unsigned short timeout)
{
    int i, r = hl <= 1 ? reach(port, addr, checksum) : para_mismatch_er;
    for (i = 0; r == NOERR && i < CHANNELS; i++) held(hl)[i] = value(i);
    return r;
}

int hart_ClrChHLVal(port_t port, short addr, unsigned char hl, unsigned char ch, short checksum, unsigned short timeout)
{
    int r = hl <= 1 && ch < CHANNELS ? reach(port, addr, checksum) : para_mismatch_er;
    if (r == NOERR) held(hl)[ch] = value(ch);
    return r;
}

/* Reads n channels from first into f or h: held values when hl is 0 or 1, else present ones.
   Values out of 4-20 mA are still filled in; the code tells the first of them. */
static int read_values(port_t port, short addr, short checksum, int hl, int first, int n, float *f, unsigned short *h)
{
    int i, code = NOERR, r = hl <= 1 && first < CHANNELS ? reach(port, addr, checksum) : para_mismatch_er;

    if (r != NOERR) return r;
    for (i = 0; i < n; i++) {
        float v = hl < 0 ? value(first + i) : held((unsigned char)hl)[first + i];
        if (f) f[i] = v;
        else h[i] = hex(v);
        if (code == NOERR) code = range(v);
    }
    return code;
}

int hart_ReadChHLfVal(port_t port, short addr, unsigned char hl, unsigned char ch, float *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, hl, ch, 1, v, NULL);
}

int hart_ReadChHLhVal(port_t port, short addr, unsigned char hl, unsigned char ch, unsigned short *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, hl, ch, 1, NULL, v);
}

int hart_ReadAllChHLfVal(port_t port, short addr, unsigned char hl, float *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, hl, 0, CHANNELS, v, NULL);
}

int hart_ReadAllChHLhVal(port_t port, short addr, unsigned char hl, unsigned short *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, hl, 0, CHANNELS, NULL, v);
}

int hart_ReadChfVal(port_t port, short addr, unsigned char ch, float *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, -1, ch, 1, v, NULL);
}

int hart_ReadChhVal(port_t port, short addr, unsigned char ch, unsigned short *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, -1, ch, 1, NULL, v);
}

int hart_ReadAllfVal(port_t port, short addr, float *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, -1, 0, CHANNELS, v, NULL);
}

int hart_ReadAllhVal(port_t port, short addr, unsigned short *v, short checksum, unsigned short timeout)
{
    return read_values(port, addr, checksum, -1, 0, CHANNELS, NULL, v);
}

int hart_GetLibVer(void)
{
    return LIB_VERSION;
}
