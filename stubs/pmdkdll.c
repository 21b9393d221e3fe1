/*
 * Stand-in for PMDKDLL.dll, the PMDK card's Windows driver, and for the card itself, which
 * can't be had here. Built as stubs/libPMDKDLL.so, which Mono's DllImport("PMDKDLL.dll") finds
 * on LD_LIBRARY_PATH. It also holds the stand-in for kernel32's WaitForSingleObject on the
 * interrupt event it hands out, reached through the dllmap in each program's App.config.
 *
 * One card: a DPRAM of 0x800 bytes, CPLD registers, and settings from the environment:
 *   PMDK_CARD_ID      the DIP-switch card ID (default 0; outside 0 to 15 means no card)
 *   PMDK_PLD_VERSION  the PLD version word (default 0x10)
 * While CPLD offset 0x16 holds 0x81 the card raises a timer interrupt, code 0x3001, every
 * 500 ms. The DSP's commands are not simulated.
 */
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define PMDK_ERROR_SUCCESS 0
#define PMDK_ERROR_INVALID_CARD_ID (-1)
#define PMDK_ERROR_INVALID_HANDLE (-3)
#define PMDK_ERROR_INVALID_EVENT_HANDLE (-8)
#define PMDK_ERROR_INVALID_DATA_OFFSET (-9)
#define DPRAM_SIZE 0x800
#define CPLD_SIZE 0x100
#define CPLD_INT 0x16
#define INT_ENABLE 0x81
#define Message_TIMER_UPDATE 0x3001
#define WAIT_OBJECT_0 0x0u
#define WAIT_TIMEOUT 0x102u
#define WAIT_FAILED 0xFFFFFFFFu
#define INFINITE 0xFFFFFFFFu

static struct {
    int open, signalled, timer_running;
    uint8_t dpram[DPRAM_SIZE];
    uint16_t cpld[CPLD_SIZE];
    int16_t int_code;
    pthread_mutex_t lock;
    pthread_cond_t cond;
} card = { .lock = PTHREAD_MUTEX_INITIALIZER, .cond = PTHREAD_COND_INITIALIZER };

/* The event handle is the address of this byte, so no other value passes as one. */
static char event_object;

static long setting(const char *name, long dflt)
{
    const char *v = getenv(name);
    return v && *v ? strtol(v, NULL, 0) : dflt;
}

static int valid(void *h) { return h == &card && card.open; }

static int16_t span(void *h, uint32_t off, uint32_t bytes)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    return off + bytes > DPRAM_SIZE || off + bytes < off ? PMDK_ERROR_INVALID_DATA_OFFSET : PMDK_ERROR_SUCCESS;
}

static void raise_event(int16_t code)
{
    card.int_code = code;
    card.signalled = 1;
    pthread_cond_broadcast(&card.cond);
}

static void *timer(void *unused)
{
    struct timespec period = { 0, 500 * 1000 * 1000 };
    pthread_mutex_lock(&card.lock);
    while (card.open && card.cpld[CPLD_INT] == INT_ENABLE) {
        pthread_mutex_unlock(&card.lock);
        nanosleep(&period, NULL);
        pthread_mutex_lock(&card.lock);
        if (card.open && card.cpld[CPLD_INT] == INT_ENABLE) raise_event(Message_TIMER_UPDATE);
    }
    card.timer_running = 0;
    pthread_mutex_unlock(&card.lock);
    return unused;
}

int16_t pmdk_open(uint16_t id, void **pHandle)
{
    long sw = setting("PMDK_CARD_ID", 0);
    if (sw < 0 || sw > 15 || id != sw) {
        *pHandle = (void *)-1;
        return PMDK_ERROR_INVALID_CARD_ID;
    }
    pthread_mutex_lock(&card.lock);
    card.open = 1;
    pthread_mutex_unlock(&card.lock);
    *pHandle = &card;
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_close(void *h)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    pthread_mutex_lock(&card.lock);
    card.open = 0;
    pthread_mutex_unlock(&card.lock);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_dpram_offset_write(void *h, uint32_t off, uint16_t data)
{
    int16_t r = span(h, off, 2);
    if (r == PMDK_ERROR_SUCCESS) {
        card.dpram[off] = data & 0xFF;
        card.dpram[off + 1] = data >> 8;
    }
    return r;
}

int16_t pmdk_dpram_offset_read(void *h, uint32_t off, uint16_t *p)
{
    int16_t r = span(h, off, 2);
    if (r == PMDK_ERROR_SUCCESS) *p = card.dpram[off] | card.dpram[off + 1] << 8;
    return r;
}

int16_t pmdk_dpram_offset_write_U32(void *h, uint32_t off, uint32_t data)
{
    int16_t r = span(h, off, 4);
    if (r == PMDK_ERROR_SUCCESS) {
        pmdk_dpram_offset_write(h, off, data & 0xFFFF);
        pmdk_dpram_offset_write(h, off + 2, data >> 16);
    }
    return r;
}

int16_t pmdk_dpram_offset_read_U32(void *h, uint32_t off, uint32_t *p)
{
    uint16_t lo, hi;
    int16_t r = span(h, off, 4);
    if (r == PMDK_ERROR_SUCCESS) {
        pmdk_dpram_offset_read(h, off, &lo);
        pmdk_dpram_offset_read(h, off + 2, &hi);
        *p = lo | (uint32_t)hi << 16;
    }
    return r;
}

int16_t pmdk_dpram_entry_write(void *h, uint32_t off, uint16_t len, const uint16_t *p)
{
    int16_t r = span(h, off, 2u * len);
    for (uint16_t i = 0; r == PMDK_ERROR_SUCCESS && i < len; i++) pmdk_dpram_offset_write(h, off + 2 * i, p[i]);
    return r;
}

int16_t pmdk_dpram_entry_read(void *h, uint32_t off, uint16_t len, uint16_t *p)
{
    int16_t r = span(h, off, 2u * len);
    for (uint16_t i = 0; r == PMDK_ERROR_SUCCESS && i < len; i++) pmdk_dpram_offset_read(h, off + 2 * i, &p[i]);
    return r;
}

int16_t pmdk_cpld_version_read(void *h, uint16_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    *p = (uint16_t)setting("PMDK_PLD_VERSION", 0x10);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_dip_switch_get(void *h, uint16_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    *p = (uint16_t)setting("PMDK_CARD_ID", 0);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_board_status_get(void *h, uint16_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    *p = 0;
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_dsp_reset(void *h)
{
    return valid(h) ? PMDK_ERROR_SUCCESS : PMDK_ERROR_INVALID_HANDLE;
}

int16_t pmdk_int_event_get(void *h, void **p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    *p = &event_object;
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_int_code_get(void *h, int16_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    pthread_mutex_lock(&card.lock);
    *p = card.int_code;
    pthread_mutex_unlock(&card.lock);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_cpld_offset_write(void *h, uint32_t off, uint16_t data)
{
    pthread_t t;
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    if (off >= CPLD_SIZE) return PMDK_ERROR_INVALID_DATA_OFFSET;
    pthread_mutex_lock(&card.lock);
    card.cpld[off] = data;
    if (card.cpld[CPLD_INT] == INT_ENABLE && !card.timer_running && pthread_create(&t, NULL, timer, NULL) == 0) {
        card.timer_running = 1;
        pthread_detach(t);
    }
    pthread_mutex_unlock(&card.lock);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_cpld_offset_read(void *h, uint32_t off, uint16_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    if (off >= CPLD_SIZE) return PMDK_ERROR_INVALID_DATA_OFFSET;
    pthread_mutex_lock(&card.lock);
    *p = card.cpld[off];
    pthread_mutex_unlock(&card.lock);
    return PMDK_ERROR_SUCCESS;
}

int16_t pmdk_subsystem_id_read(void *h, uint32_t *p)
{
    if (!valid(h)) return PMDK_ERROR_INVALID_HANDLE;
    *p = 0;
    return PMDK_ERROR_SUCCESS;
}

/* The raw 32 bits of a float, as the DSP reads it from DPRAM, and back. */
uint32_t pmdk_F32_to_U32(float f)
{
    uint32_t d;
    memcpy(&d, &f, sizeof d);
    return d;
}

float pmdk_U32_to_F32(uint32_t d)
{
    float f;
    memcpy(&f, &d, sizeof f);
    return f;
}

/* kernel32's WaitForSingleObject for the interrupt event: an auto-reset event. */
uint32_t WaitForSingleObject(void *hEvent, uint32_t ms)
{
    struct timespec until;
    uint32_t r;
    int timed_out = 0;
    if (hEvent != &event_object) return WAIT_FAILED;
    clock_gettime(CLOCK_REALTIME, &until);
    until.tv_sec += ms / 1000;
    until.tv_nsec += (long)(ms % 1000) * 1000000;
    if (until.tv_nsec >= 1000000000) {
        until.tv_sec++;
        until.tv_nsec -= 1000000000;
    }
    pthread_mutex_lock(&card.lock);
    while (!card.signalled && !timed_out)
        timed_out = ms == INFINITE ? pthread_cond_wait(&card.cond, &card.lock) != 0
                                   : pthread_cond_timedwait(&card.cond, &card.lock, &until) != 0;
    r = card.signalled ? WAIT_OBJECT_0 : WAIT_TIMEOUT;
    card.signalled = 0;
    pthread_mutex_unlock(&card.lock);
    return r;
}
