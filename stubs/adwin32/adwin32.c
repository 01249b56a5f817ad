/* Stand-in for the device driver adwin32.dll: simulates the known devices in memory, with only the
   entry points the project declares. Built as libadwin32.so and mapped for "adwin32.dll" by a Mono dllmap.
   State lasts for the life of the process. The last call's error code and text are kept for
   ADGetErrorCode / ADGetErrorText; every call starts by clearing them. */
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define DATA_ARRAYS 203
#define DATA_LEN 1000
#define DATA_203_LEN 32768
#define FIFOS 200
#define FIFO_LEN 1000
#define PROCESSES 15
#define PARS 80

enum { ERR_NONE = 0, ERR_DEVICE = 1, ERR_NOT_BOOTED = 2, ERR_RANGE = 3, ERR_FILE = 4,
       ERR_NOT_LOADED = 5, ERR_FIFO = 6, ERR_BOOTFILE = 7, ERR_MEMORY = 8 };

static const char *error_texts[] = {
    "No error.", "Device number not known.", "Device not booted.", "Index out of range.",
    "File not found.", "Process not loaded.", "Not enough values or space in the FIFO.",
    "Not a boot file.", "Not enough memory." };

typedef struct {
    short no;
    int connection; /* 0 link, 1 USB, 2 TCP/IP, 11 USB not ready */
    int booted;
    int loaded[PROCESSES + 1];
    int running[PROCESSES + 1];
    long process_size[PROCESSES + 1];
    int par[PARS + 1];
    float fpar[PARS + 1];
    int *data[DATA_ARRAYS + 1];
    int data_len[DATA_ARRAYS + 1];
    int fifo[FIFOS + 1][FIFO_LEN];
    int fifo_count[FIFOS + 1], fifo_read[FIFOS + 1];
} device_t;

/* The known devices, "number:connection" pairs, come from the setting ADWIN_DEVICES (default below);
   a device keeps its state while its number stays in the list. */
#define MAX_DEVICES 16
static device_t devices[MAX_DEVICES];
static int device_count = -1;
static char device_setting[256];

static void load_devices(void)
{
    const char *s = getenv("ADWIN_DEVICES");
    if (!s) s = "1:0,2:1,336:2";
    if (device_count >= 0 && strcmp(s, device_setting) == 0) return;
    snprintf(device_setting, sizeof device_setting, "%s", s);
    static device_t old[MAX_DEVICES];
    int old_count = device_count < 0 ? 0 : device_count;
    memcpy(old, devices, sizeof devices);
    memset(devices, 0, sizeof devices);
    device_count = 0;
    int no, connection, n;
    while (device_count < MAX_DEVICES && sscanf(s, "%d:%d%n", &no, &connection, &n) == 2) {
        device_t *d = &devices[device_count++];
        for (int i = 0; i < old_count; i++) if (old[i].no == no) { *d = old[i]; old[i].no = 0; }
        d->no = (short)no;
        d->connection = connection;
        s += n;
        if (*s == ',') s++;
    }
    for (int i = 0; i < old_count; i++) if (old[i].no) for (int k = 0; k <= DATA_ARRAYS; k++) free(old[i].data[k]);
}
#define DEVICE_COUNT device_count

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static __thread int last_error;

static int fail(int code) { last_error = code; return 0; }

static device_t *find(short no)
{
    last_error = ERR_NONE;
    load_devices();
    for (int i = 0; i < DEVICE_COUNT; i++)
        if (devices[i].no == no) return &devices[i];
    fail(ERR_DEVICE);
    return NULL;
}

static device_t *booted(short no)
{
    device_t *d = find(no);
    if (d && !d->booted) { fail(ERR_NOT_BOOTED); return NULL; }
    return d;
}

static void reset(device_t *d)
{
    for (int i = 0; i <= DATA_ARRAYS; i++) { free(d->data[i]); d->data[i] = NULL; d->data_len[i] = 0; }
    memset(d->loaded, 0, sizeof d->loaded);
    memset(d->running, 0, sizeof d->running);
    memset(d->process_size, 0, sizeof d->process_size);
    memset(d->par, 0, sizeof d->par);
    memset(d->fpar, 0, sizeof d->fpar);
    memset(d->fifo_count, 0, sizeof d->fifo_count);
    memset(d->fifo_read, 0, sizeof d->fifo_read);
}

/* Data arrays are made on first use: DATA_203 holds a whole program, the others DATA_LEN words. */
static int *array(device_t *d, short no)
{
    if (no < 1 || no > DATA_ARRAYS) { fail(ERR_RANGE); return NULL; }
    if (!d->data[no]) {
        d->data_len[no] = no == 203 ? DATA_203_LEN : DATA_LEN;
        d->data[no] = calloc(d->data_len[no] + 1, sizeof(int));
    }
    return d->data[no];
}

static const char *base_name(const char *path)
{
    const char *b = path;
    for (const char *p = path; *p; p++) if (*p == '/' || *p == '\\') b = p + 1;
    return b;
}

static FILE *open_file(const char *path)
{
    char *p = strdup(path);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    FILE *f = fopen(p, "rb");
    free(p);
    return f;
}

short Get_Known_Deviceno(short *numbers, int *count)
{
    pthread_mutex_lock(&lock);
    last_error = ERR_NONE;
    load_devices();
    short r;
    if (*count == 0) { *count = DEVICE_COUNT; r = DEVICE_COUNT > 0; }
    else {
        for (int i = 0; i < DEVICE_COUNT && i < *count; i++) numbers[i] = devices[i].no;
        r = 0;
    }
    pthread_mutex_unlock(&lock);
    return r;
}

int ADGetConnectionTyp(short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = find(no);
    int r = d ? d->connection : -1;
    pthread_mutex_unlock(&lock);
    return r;
}

/* USB: the serial number; TCP/IP: MAC in two words, then the IPv4 address, least significant byte first. */
int get_dev_id(short no, int *values)
{
    pthread_mutex_lock(&lock);
    device_t *d = find(no);
    if (d && d->connection == 2) { values[0] = 0x0050C2; values[1] = 0x220000 + no; values[2] = 0x0100007F; }
    else if (d) values[0] = 100000 + no;
    pthread_mutex_unlock(&lock);
    return d ? 0 : 1;
}

int ADGetErrorCode(void) { return last_error; }

int ADGetErrorText(int code, char *text, int length)
{
    const char *t = code >= 0 && code < (int)(sizeof error_texts / sizeof error_texts[0]) ? error_texts[code] : "Unknown error.";
    int n = (int)strlen(t);
    if (n > length - 1) n = length - 1;
    memcpy(text, t, n);
    text[n] = 0;
    return n + 1;
}

int Test_Version(short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = find(no);
    int r = d ? !d->booted : 1;
    pthread_mutex_unlock(&lock);
    return r;
}

/* The hardware type of the T11 processor: 0 Pro, 1 Gold, from the setting ADWIN_SYSTEM ("Pro" or "Gold", default Pro). */
int ADGetT11System(short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = find(no);
    const char *s = getenv("ADWIN_SYSTEM");
    int r = d && s && strcasecmp(s, "Gold") == 0 ? 1 : 0;
    pthread_mutex_unlock(&lock);
    return r;
}

int ADboot(const char *file, short no, int memsize, short msgbox)
{
    (void)memsize; (void)msgbox;
    pthread_mutex_lock(&lock);
    int r = 0;
    device_t *d = find(no);
    const char *b = base_name(file);
    size_t n = strlen(b);
    if (d) {
        if (strncasecmp(b, "adwin", 5) != 0 || n < 9 || strcasecmp(b + n - 4, ".btl") != 0) fail(ERR_BOOTFILE);
        else { reset(d); d->booted = 1; r = 8000; }
    }
    pthread_mutex_unlock(&lock);
    return r;
}

/* The process number is read from a line "Process <n>" in the file, else from the last character of
   the extension (1-9, A-F). */
short ADBload(const char *file, short no, short msgbox)
{
    (void)msgbox;
    pthread_mutex_lock(&lock);
    short r = 0;
    device_t *d = booted(no);
    FILE *f = d ? open_file(file) : NULL;
    if (d && !f) fail(ERR_FILE);
    if (f) {
        char line[256];
        int process = 0;
        while (!process && fgets(line, sizeof line, f)) sscanf(line, "Process %d", &process);
        fseek(f, 0, SEEK_END);
        long size = ftell(f);
        fclose(f);
        if (!process) {
            char c = (char)toupper((unsigned char)file[strlen(file) - 1]);
            process = isdigit((unsigned char)c) ? c - '0' : (c >= 'A' && c <= 'F' ? c - 'A' + 10 : 0);
        }
        if (process < 1 || process > PROCESSES) fail(ERR_RANGE);
        else { d->loaded[process] = 1; d->running[process] = 0; d->process_size[process] = size; r = 1; }
    }
    pthread_mutex_unlock(&lock);
    return r;
}

static short start_stop(short process, short no, int run)
{
    pthread_mutex_lock(&lock);
    short r = 0;
    device_t *d = booted(no);
    if (d && (process < 1 || process > PROCESSES)) fail(ERR_RANGE);
    else if (d && !d->loaded[process]) fail(ERR_NOT_LOADED);
    else if (d) { d->running[process] = run; r = 1; }
    pthread_mutex_unlock(&lock);
    return r;
}

short ADB_Start(short process, short no) { return start_stop(process, no, 1); }
short ADB_Stop(short process, short no) { return start_stop(process, no, 0); }

/* 1 running, 0 stopped or not loaded. */
int Process_Status(short process, short no)
{
    pthread_mutex_lock(&lock);
    int r = 0;
    device_t *d = booted(no);
    if (d && (process < 1 || process > PROCESSES)) fail(ERR_RANGE);
    else if (d) r = d->running[process];
    pthread_mutex_unlock(&lock);
    return r;
}

/* Free bytes: 1 PM, 2 EM, 3 DM (less the loaded processes), 4 external DRAM (less the data arrays). */
int AD_Memory_all_byte(short type, short no)
{
    static const int total[] = { 0, 262144, 131072, 262144, 134217728 };
    pthread_mutex_lock(&lock);
    int r = 0;
    device_t *d = booted(no);
    if (d && (type < 1 || type > 4)) fail(ERR_RANGE);
    else if (d) {
        long used = 0;
        for (int i = 1; i <= PROCESSES; i++) if (d->loaded[i]) used += d->process_size[i];
        if (type == 4) { used = 0; for (int i = 1; i <= DATA_ARRAYS; i++) used += 4L * d->data_len[i]; }
        if (type == 2) used = 0;
        r = (int)(total[type] - used);
    }
    pthread_mutex_unlock(&lock);
    return r;
}

static short set_par(short index, const void *value, short no, int is_float)
{
    pthread_mutex_lock(&lock);
    device_t *d = booted(no);
    short r = 0;
    if (d && (index < 1 || index > PARS)) fail(ERR_RANGE);
    else if (d) { if (is_float) d->fpar[index] = *(const float *)value; else d->par[index] = *(const int *)value; r = 1; }
    pthread_mutex_unlock(&lock);
    return r;
}

short Set_ADBPar(short index, int value, short no) { return set_par(index, &value, no, 0); }
short Set_ADBFPar(short index, float value, short no) { return set_par(index, &value, no, 1); }

int Get_ADBPar(short index, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = booted(no);
    int r = 0;
    if (d && (index < 1 || index > PARS)) fail(ERR_RANGE);
    else if (d) r = d->par[index];
    pthread_mutex_unlock(&lock);
    return r;
}

float Get_ADBFPar(short index, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = booted(no);
    float r = 0;
    if (d && (index < 1 || index > PARS)) fail(ERR_RANGE);
    else if (d) r = d->fpar[index];
    pthread_mutex_unlock(&lock);
    return r;
}

/* Long (2) and Float (5) values are both 32-bit words: the data is copied word for word. */
static short data_copy(int *buffer, short no_data, int start, int count, short no, int write)
{
    pthread_mutex_lock(&lock);
    short r = 0;
    device_t *d = booted(no);
    int *a = d ? array(d, no_data) : NULL;
    if (a && (start < 1 || count < 0 || start + count - 1 > d->data_len[no_data])) fail(ERR_RANGE);
    else if (a) {
        if (write) memcpy(a + start, buffer, sizeof(int) * count);
        else memcpy(buffer, a + start, sizeof(int) * count);
        r = 1;
    }
    pthread_mutex_unlock(&lock);
    return r;
}

short Set_Data(int *buffer, short type, short no_data, int start, int count, short no)
{ (void)type; return data_copy(buffer, no_data, start, count, no, 1); }

short Get_Data(int *buffer, short type, short no_data, int start, int count, short no)
{ (void)type; return data_copy(buffer, no_data, start, count, no, 0); }

int Get_Data_Length(short no_data, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = booted(no);
    int r = d && array(d, no_data) ? d->data_len[no_data] : 0;
    pthread_mutex_unlock(&lock);
    return r;
}

static device_t *fifo_device(short fifo, short no)
{
    device_t *d = booted(no);
    if (d && (fifo < 1 || fifo > FIFOS)) { fail(ERR_RANGE); return NULL; }
    return d;
}

short Set_Fifo(int *buffer, short type, short fifo, int count, short no)
{
    (void)type;
    pthread_mutex_lock(&lock);
    short r = 0;
    device_t *d = fifo_device(fifo, no);
    if (d && (count < 0 || d->fifo_count[fifo] + count > FIFO_LEN)) fail(ERR_FIFO);
    else if (d) {
        for (int i = 0; i < count; i++)
            d->fifo[fifo][(d->fifo_read[fifo] + d->fifo_count[fifo]++) % FIFO_LEN] = buffer[i];
        r = 1;
    }
    pthread_mutex_unlock(&lock);
    return r;
}

short Get_Fifo(int *buffer, short type, short fifo, int count, short no)
{
    (void)type;
    pthread_mutex_lock(&lock);
    short r = 0;
    device_t *d = fifo_device(fifo, no);
    if (d && (count < 0 || count > d->fifo_count[fifo])) fail(ERR_FIFO);
    else if (d) {
        for (int i = 0; i < count; i++) {
            buffer[i] = d->fifo[fifo][d->fifo_read[fifo]];
            d->fifo_read[fifo] = (d->fifo_read[fifo] + 1) % FIFO_LEN;
            d->fifo_count[fifo]--;
        }
        r = 1;
    }
    pthread_mutex_unlock(&lock);
    return r;
}

/* Values waiting in the FIFO. */
int Get_Fifo_Count(short fifo, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = fifo_device(fifo, no);
    int r = d ? d->fifo_count[fifo] : 0;
    pthread_mutex_unlock(&lock);
    return r;
}

/* Free places in the FIFO. */
int Get_Fifo_Empty(short fifo, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = fifo_device(fifo, no);
    int r = d ? FIFO_LEN - d->fifo_count[fifo] : 0;
    pthread_mutex_unlock(&lock);
    return r;
}

short Clear_Fifo(short fifo, short no)
{
    pthread_mutex_lock(&lock);
    device_t *d = fifo_device(fifo, no);
    if (d) { d->fifo_count[fifo] = 0; d->fifo_read[fifo] = 0; }
    pthread_mutex_unlock(&lock);
    return d != NULL;
}
