/* Stand-in for FTD2XX.DLL, the FTDI USB driver through which the program talks to its
 * measuring device. One device is listed: its description is FTD2XX_DESCRIPTION (default
 * GAP-08A, the liquid-catheter device), its serial FTD2XX_SERIAL (default GAP08A01).
 * Every reply is queued whole inside FT_Write; FT_Read waits for it up to the read timeout.
 * The pressures come from the commands received and the time: the tank and pump report the
 * pressure last set, each data request gets one 73-byte frame of 8 channels whose pressures
 * follow slow waves (raw = 17000 + 107 x mmHg). FTD2XX_HEIGHT_CM is the height of the catheter
 * during a calibration: while it is set, the channels carry its water column (0.7356 mmHg a cm)
 * over the resting pressures, with no contractions.
 * The solid-catheter devices (MEDGT, USB MDG-08A) speak the 11-byte protocol: a data request
 * (04) gets one frame of 8 channels and the temperature; once told to start (FF 01), MEDGT
 * sends frames of the 8 channels by itself, ten a second; it also answers its Bluetooth
 * commands (status 00, battery 09, set mode F0 until FF 01, MAC search 06, pairing 07,
 * restart 08) from what it was told: its MAC list is FTD2XX_BT_MACS (default MDG01). */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <math.h>
#include <time.h>
#include <errno.h>
#include <pthread.h>

#define FT_OK 0
#define FT_INVALID_HANDLE 1
#define FT_DEVICE_NOT_FOUND 2
#define FT_DEVICE_NOT_OPENED 3
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define DEVICE_HANDLE 1
#define QUEUE_SIZE 65536

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static pthread_cond_t arrived = PTHREAD_COND_INITIALIZER;
static unsigned char queue[QUEUE_SIZE];
static int queued;
static int opened;
static int read_timeout = 500;
static int tank_pressure;
static unsigned char valves;
static struct timespec started;

static const char *description(void) {
    const char *s = getenv("FTD2XX_DESCRIPTION");
    return s && *s ? s : "GAP-08A";
}

static const char *serial(void) {
    const char *s = getenv("FTD2XX_SERIAL");
    return s && *s ? s : "GAP08A01";
}

static double seconds(void) {
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (now.tv_sec - started.tv_sec) + (now.tv_nsec - started.tv_nsec) / 1e9;
}

static void put(const unsigned char *b, int n) {
    if (queued + n > QUEUE_SIZE) queued = 0;
    memcpy(queue + queued, b, n);
    queued += n;
}

static void reply8(unsigned char c, int value) {
    unsigned char r[8] = {0x55, 0x55, c, 0, (unsigned char)(value >> 8), (unsigned char)value, 0xAA, 0xAA};
    put(r, 8);
}

/* One sample of the 8 channels: a slow breathing wave on every channel and a contraction that
 * travels down the catheter every 8 s. */
static void data_frame(void) {
    unsigned char f[73] = {0x55, 0x55, 0x05, 0x08, 0x01, 0x00, 0x10};
    double t = seconds();
    const char *height = getenv("FTD2XX_HEIGHT_CM");
    for (int ch = 0; ch < 8; ch++) {
        double p = 10 + 2 * ch + 3 * sin(2 * M_PI * t / 4.0);
        double d = fmod(t, 8.0) - ch * 0.5;
        if (height && *height) p = 10 + 2 * ch + 0.7356 * atof(height);
        else if (d > 0 && d < 2) p += 60 * sin(M_PI * d / 2);
        unsigned raw = (unsigned)(17000 + 107 * p);
        f[7 + 2 * ch] = (unsigned char)(raw >> 8);
        f[8 + 2 * ch] = (unsigned char)raw;
    }
    f[71] = f[72] = 0xAA;
    put(f, 73);
}

static void command(const unsigned char *b, int n) {
    if (n < 8 || b[0] != 0x55 || b[1] != 0x55) return;
    switch (b[2]) {
    case 0x01: tank_pressure = b[5]; put(b, 8); break;
    case 0x02: valves |= b[5]; put(b, 8); break;
    case 0x03: valves &= (unsigned char)~b[5]; put(b, 8); break;
    case 0x05: data_frame(); break;
    case 0x06: reply8(0x06, tank_pressure); break;
    case 0x07: reply8(0x07, tank_pressure); break;
    case 0x0A: reply8(0x0A, 0); break;
    case 0x0B: put(b, 8); break;
    case 0x0E: tank_pressure = 0; break;
    default: break;
    }
}

static int solid(void) { return !strcmp(description(), "MEDGT") || !strcmp(description(), "USB MDG-08A"); }

static const char *macs(void) {
    const char *s = getenv("FTD2XX_BT_MACS");
    return s && *s ? s : "MDG01";
}

static int sampling, setmode, paired = -1;

static void reply11(unsigned char c, unsigned char b3, const unsigned char *b4_7) {
    unsigned char r[11] = {0x55, 0x55, c, b3, 0, 0, 0, 0, 0, 0xAA, 0xAA};
    if (b4_7) memcpy(r + 4, b4_7, 4);
    for (int i = 2; i < 8; i++) r[8] += r[i];
    put(r, 11);
}

/* 8 channels (mmHg / 0.103359 as the decoder scales them), with the temperature in tenths
 * when the frame is 18 bytes long. */
static void solid_frame(double t, int len) {
    unsigned char f[25] = {0x55, 0x55, 0x04, (unsigned char)len};
    for (int ch = 0; ch < 8; ch++) {
        double p = 10 + 2 * ch + 3 * sin(2 * M_PI * t / 4.0);
        unsigned raw = (unsigned)(p / 0.103359);
        f[4 + 2 * ch] = (unsigned char)(raw >> 8);
        f[5 + 2 * ch] = (unsigned char)raw;
    }
    if (len == 18) { f[20] = 365 >> 8; f[21] = 365 & 0xFF; }
    f[len + 5] = f[len + 6] = 0xAA;
    put(f, len + 7);
}

static double streamed;

static void stream(void) {
    double t = seconds();
    if (!sampling) { streamed = t; return; }
    for (int k = 0; k < 50 && streamed + 0.1 <= t; k++) { streamed += 0.1; solid_frame(streamed, 16); }
    if (streamed + 0.1 <= t) streamed = t;
}

static void mac_list(void) {
    unsigned char f[7 + 5 * 8] = {0x55, 0x55, 0x06};
    const char *s = macs();
    int n = 0;
    while (*s && n < 8) {
        for (int k = 0; k < 5; k++) f[4 + 5 * n + k] = *s && *s != ',' ? (unsigned char)*s++ : '0';
        while (*s && *s != ',') s++;
        if (*s == ',') s++;
        n++;
    }
    f[3] = (unsigned char)n;
    f[5 + 5 * n] = f[6 + 5 * n] = 0xAA;
    put(f, 7 + 5 * n);
}

static void solid_command(const unsigned char *b, int n) {
    if (n < 11 || b[0] != 0x55 || b[1] != 0x55) return;
    unsigned char status[4] = {0};
    switch (b[2]) {
    case 0x04: solid_frame(seconds(), 18); break;
    case 0xFF: sampling = b[3] == 1; setmode = 0; break;
    case 0x00:
        status[1] = (unsigned char)((sampling ? 0x02 : 0) | 0x04);
        status[3] = (unsigned char)(0x02 | 0x04 | (paired >= 0 ? 0x08 : 0) | (setmode ? 0x10 : 0));
        reply11(0x00, 0, status);
        break;
    case 0x09: { int left = 100 - (int)(seconds() / 60); reply11(0x09, (unsigned char)(left > 1 ? left : 1), 0); break; }
    case 0xF0: setmode = 1; reply11(0xF0, 0, 0); break;
    case 0x06: mac_list(); break;
    case 0x07: {
        const char *s = macs();
        for (int i = 1; i < b[7] && strchr(s, ','); i++) s = strchr(s, ',') + 1;
        paired = b[7];
        unsigned char r[11] = {0x55, 0x55, 0x07, '0', '0', '0', '0', '0', 0, 0xAA, 0xAA};
        for (int k = 0; k < 5 && s[k] && s[k] != ','; k++) r[3 + k] = (unsigned char)s[k];
        put(r, 11);
        break;
    }
    case 0x08: reply11(0x08, b[7] ? b[7] : b[8], 0); break;
    default: break;
    }
}

static int valid(uint32_t h) { return h == DEVICE_HANDLE && opened; }

uint32_t FT_ListDevices(void *arg1, void *arg2, uint32_t flags) {
    if (flags & FT_LIST_NUMBER_ONLY) { *(int32_t *)arg1 = 1; return FT_OK; }
    if ((flags & FT_LIST_BY_INDEX) && arg2) {
        if ((int32_t)(intptr_t)arg1 != 0) return FT_DEVICE_NOT_FOUND;
        strncpy((char *)arg2, description(), 31);
        ((char *)arg2)[31] = 0;
        return FT_OK;
    }
    return FT_DEVICE_NOT_FOUND;
}

static uint32_t open_device(uint32_t *handle) {
    pthread_mutex_lock(&lock);
    if (!opened) { opened = 1; queued = 0; sampling = setmode = 0; paired = -1; streamed = 0; clock_gettime(CLOCK_MONOTONIC, &started); }
    pthread_mutex_unlock(&lock);
    *handle = DEVICE_HANDLE;
    return FT_OK;
}

uint32_t FT_Open(int32_t device, uint32_t *handle) {
    if (device != 0) return FT_DEVICE_NOT_FOUND;
    return open_device(handle);
}

uint32_t FT_OpenEx(const char *name, uint32_t flags, uint32_t *handle) {
    if (!name || (strcmp(name, description()) && strcmp(name, serial()))) return FT_DEVICE_NOT_FOUND;
    return open_device(handle);
}

uint32_t FT_Close(uint32_t h) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    pthread_mutex_lock(&lock);
    opened = 0;
    queued = 0;
    pthread_mutex_unlock(&lock);
    return FT_OK;
}

uint32_t FT_Write(uint32_t h, const unsigned char *buf, uint32_t n, uint32_t *written) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    pthread_mutex_lock(&lock);
    if (solid()) solid_command(buf, (int)n); else command(buf, (int)n);
    pthread_cond_broadcast(&arrived);
    pthread_mutex_unlock(&lock);
    if (written) *written = n;
    return FT_OK;
}

uint32_t FT_Read(uint32_t h, unsigned char *buf, uint32_t n, uint32_t *got) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    struct timespec until;
    clock_gettime(CLOCK_REALTIME, &until);
    until.tv_sec += read_timeout / 1000;
    until.tv_nsec += (read_timeout % 1000) * 1000000L;
    if (until.tv_nsec >= 1000000000L) { until.tv_sec++; until.tv_nsec -= 1000000000L; }
    pthread_mutex_lock(&lock);
    stream();
    while ((uint32_t)queued < n && pthread_cond_timedwait(&arrived, &lock, &until) != ETIMEDOUT) {}
    uint32_t k = (uint32_t)queued < n ? (uint32_t)queued : n;
    memcpy(buf, queue, k);
    memmove(queue, queue + k, queued - k);
    queued -= k;
    pthread_mutex_unlock(&lock);
    *got = k;
    return FT_OK;
}

uint32_t FT_GetQueueStatus(uint32_t h, uint32_t *rx) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    pthread_mutex_lock(&lock);
    stream();
    *rx = queued;
    pthread_mutex_unlock(&lock);
    return FT_OK;
}

uint32_t FT_GetStatus(uint32_t h, uint32_t *rx, uint32_t *tx, uint32_t *ev) {
    *tx = 0;
    *ev = 0;
    return FT_GetQueueStatus(h, rx);
}

uint32_t FT_SetTimeouts(uint32_t h, uint32_t rd, uint32_t wr) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    read_timeout = (int)rd;
    return FT_OK;
}

uint32_t FT_SetBaudRate(uint32_t h, uint32_t baud) { return valid(h) ? FT_OK : FT_INVALID_HANDLE; }

uint32_t FT_ResetDevice(uint32_t h) {
    if (!valid(h)) return FT_INVALID_HANDLE;
    pthread_mutex_lock(&lock);
    queued = 0;
    pthread_mutex_unlock(&lock);
    return FT_OK;
}

uint32_t FT_CreateDeviceInfoList(uint32_t *n) { *n = 1; return FT_OK; }

/* Node: Flags, Type, ID, LocId, char SerialNumber[16], char Description[64], void *ftHandle. */
typedef struct { uint32_t flags, type, id, locid; char serial[16]; char description[64]; void *handle; } FT_DEVICE_LIST_INFO_NODE;

uint32_t FT_GetDeviceInfoList(FT_DEVICE_LIST_INFO_NODE *dest, uint32_t *n) {
    if (*n < 1) return FT_DEVICE_NOT_FOUND;
    memset(dest, 0, sizeof *dest);
    dest->flags = opened;
    dest->type = 5; /* FT232R */
    dest->id = 0x04036001;
    strncpy(dest->serial, serial(), 15);
    strncpy(dest->description, description(), 63);
    dest->handle = opened ? (void *)(intptr_t)DEVICE_HANDLE : NULL;
    *n = 1;
    return FT_OK;
}
