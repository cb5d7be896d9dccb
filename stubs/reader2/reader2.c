/*
 * Stand-in for the ThermoFisher EPD reader library reader2.dll that clsThermoFisher declares:
 * the same entry points and arguments as its declares marshal them under Mono (Short = int16,
 * Integer = int32, ByRef = pointer, String and StringBuilder = ANSI char buffers). Built as
 * libreader2.so and bound by EvtaRex.dll.config (Mono dllmap).
 *
 * It holds one simulated EPD in the reader on the opened COM port. Calls return 1 for success
 * and 0 for failure, whose cause GetErrorDetails then gives. The device:
 *   - serial number READER2_EPD_ID (environment; 0 = no EPD in the reader, default 1001001),
 *     function flags READER2_EPD_FLAGS (bits 8-11 the type as clsThermoFisher reads them;
 *     default 0x0012, a photon EPD);
 *   - OperatingStatus bits: 1 switched on, 2 fail flag, 4 issued, 32 detector test running;
 *     ErrorStatus 8 detector test failed; AlarmStatus bits 0-2 the latched dose alarms (Hp10
 *     alarm 1 and 2, Hp07), OtherAlarms bits 0-2 the latched rate alarms;
 *   - device clock EpdClock in seconds since 2020-01-01, RealTime the local time in seconds
 *     since 1970 (as New DateTime(1970, 1, 1).AddSeconds(RealTime) reads it);
 *   - doses and totals in 1/64 units, rates and peaks in the units of the rate thresholds.
 *     While switched on and issued it takes a dose rate of READER2_HP10_RATE and
 *     READER2_HP07_RATE per hour (environment, default 0), so doses and totals accumulate and
 *     peaks and alarms follow; WriteDose and WriteTotalDose set them directly;
 *   - wearer ID as 12 digit values (the low four bits of each character issued, 15 = none),
 *     wearer name up to 22 characters.
 */
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <time.h>

#define DEVICE_EPOCH 1577836800     /* 2020-01-01 00:00 UTC: start of the device clock */
#define NAME_LEN 22
#define ID_LEN 12
#define DISPLAY_LEN 55
#define ALARM_LEN 12

enum { SRC_COMMS = 1, SRC_DEVICE = 2 };
enum { WHY_NOT_OPEN = 1, WHY_NO_DEVICE = 2, WHY_ARGUMENT = 3, WHY_SWITCHED_OFF = 4 };

typedef struct {
    int on, fail, issued;
    short error, alarm, other, issues;
    int offtime, off_since;
    int gamma, neutron, hp10tot, hp07tot;
    double part10, part07;                  /* dose fractions below one unit */
    int peak10, peak07, peak10t, peak07t;
    int dosethr[3], ratethr[6];
    short config[12];                       /* ReadConfig's values besides the return time */
    int returntime;
    int base_clock, base_counts[4];
    unsigned char wearer_id[ID_LEN];
    char name[NAME_LEN + 1];
    unsigned char alarm_config[ALARM_LEN], alarm_duration[ALARM_LEN];
    short display[5];
    unsigned char display_config[DISPLAY_LEN];
    int64_t test_until;                     /* ms: end of a running detector test */
} epd_t;

static epd_t dev, committed;
static int ready, epd_id, epd_flags, autocommit = 1, connected;
static short port, err_source, err_reason, err_data;
static double rate10, rate07;
static time_t last_update;
static unsigned char *memory;
static int memory_size;

static int64_t now_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    return (int64_t)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}

static int epd_clock(void) { return (int)(time(NULL) - DEVICE_EPOCH); }

static int real_time(void)
{
    time_t t = time(NULL);
    struct tm lt;
    localtime_r(&t, &lt);
    return (int)(t + lt.tm_gmtoff);
}

static void setup(void)
{
    const char *s;
    if (ready) return;
    ready = 1;
    epd_id = (s = getenv("READER2_EPD_ID")) ? atoi(s) : 1001001;
    epd_flags = (s = getenv("READER2_EPD_FLAGS")) ? (int)strtol(s, NULL, 0) : 0x0012;
    rate10 = (s = getenv("READER2_HP10_RATE")) ? atof(s) : 0;
    rate07 = (s = getenv("READER2_HP07_RATE")) ? atof(s) : 0;
    memset(dev.wearer_id, 15, ID_LEN);
    dev.off_since = epd_clock();
    last_update = time(NULL);
}

static short fail(short source, short reason, short data)
{
    err_source = source; err_reason = reason; err_data = data;
    return 0;
}

/* Latches the dose alarms (dose at or over a threshold) and the rate alarms (rate at or over
 * an on threshold). */
static void check_alarms(double r10, double r07)
{
    if (dev.dosethr[0] > 0 && dev.gamma >= dev.dosethr[0]) dev.alarm |= 1;
    if (dev.dosethr[1] > 0 && dev.gamma >= dev.dosethr[1]) dev.alarm |= 2;
    if (dev.dosethr[2] > 0 && dev.neutron >= dev.dosethr[2]) dev.alarm |= 4;
    if (dev.ratethr[0] > 0 && r10 >= dev.ratethr[0]) dev.other |= 1;
    if (dev.ratethr[1] > 0 && r10 >= dev.ratethr[1]) dev.other |= 2;
    if (dev.ratethr[2] > 0 && r07 >= dev.ratethr[2]) dev.other |= 4;
}

/* Brings the device up to now: dose taken while switched on and issued. */
static void update(void)
{
    time_t t = time(NULL);
    double hours = (t - last_update) / 3600.0;
    last_update = t;
    if (!dev.on || !dev.issued || hours <= 0) return;
    dev.part10 += rate10 * 64 * hours;
    dev.part07 += rate07 * 64 * hours;
    int d10 = (int)dev.part10, d07 = (int)dev.part07;
    dev.part10 -= d10; dev.part07 -= d07;
    dev.gamma += d10; dev.hp10tot += d10;
    dev.neutron += d07; dev.hp07tot += d07;
    if (rate10 > dev.peak10) { dev.peak10 = (int)rate10; dev.peak10t = epd_clock(); }
    if (rate07 > dev.peak07) { dev.peak07 = (int)rate07; dev.peak07t = epd_clock(); }
    check_alarms(rate10, rate07);
}

/* Every device call: the EPD must be connected. */
static int device(void)
{
    setup();
    if (!connected) return fail(SRC_DEVICE, WHY_NOT_OPEN, 0);
    err_source = err_reason = err_data = 0;
    update();
    return 1;
}

static int comms(short p)
{
    setup();
    if (port == 0 || p != port) return fail(SRC_COMMS, WHY_NOT_OPEN, p);
    err_source = err_reason = err_data = 0;
    return 1;
}

static int min(int a, int b) { return a < b ? a : b; }

/* ---- communication ---- */

short InitComms(short p, int baud, short data, short parity, short stopbits)
{
    (void)parity; (void)stopbits;
    setup();
    if (p <= 0 || baud <= 0 || data < 5 || data > 8) return fail(SRC_COMMS, WHY_ARGUMENT, p);
    port = p;
    err_source = err_reason = err_data = 0;
    return 1;
}

short DeinitComms(short p)
{
    if (!comms(p)) return 0;
    port = 0;
    connected = 0;
    return 1;
}

short SetTimeOuts(short p, int rxbyte, int rxmessage, int txbyte) { (void)rxbyte; (void)rxmessage; (void)txbyte; return comms(p); }
short SetDiscoveryExpirationPeriod(short p, int period) { (void)period; return comms(p); }
short SetDiscoveryTimeslotPeriod(short p, int period) { (void)period; return comms(p); }
short SetDiscoveryTimeslotCount(short p, short count) { (void)count; return comms(p); }
short FlushDiscoveryCache(short p) { return comms(p); }
short FlushBuffers(short p) { return comms(p); }

short SetRetryCounts(short rx, short tx)
{
    setup();
    if (rx < 0 || tx < 0) return fail(SRC_COMMS, WHY_ARGUMENT, 0);
    err_source = err_reason = err_data = 0;
    return 1;
}

/* Lists the EPD in the reader (at most max IDs). */
short Discover(short p, int *ids, short max, short *count)
{
    if (!comms(p)) return 0;
    *count = 0;
    if (epd_id != 0 && max > 0) { ids[0] = epd_id; *count = 1; }
    return 1;
}

short OpenDevice(short p, int id)
{
    if (!comms(p)) return 0;
    if (epd_id == 0 || id != epd_id) return fail(SRC_DEVICE, WHY_NO_DEVICE, 0);
    connected = 1;
    return 1;
}

short Connect(int id) { return OpenDevice(port, id); }

short CloseDevice(void)
{
    setup();
    connected = 0;
    return 1;
}

short EndSession(short alarmctrl, short duration)
{
    (void)alarmctrl; (void)duration;
    if (!device()) return 0;
    connected = 0;
    return 1;
}

/* With auto-commit off, writes stay pending until Commit; Abort returns to the committed state. */
short SetAutoCommit(short on)
{
    setup();
    if (autocommit && !on) committed = dev;
    autocommit = on != 0;
    return 1;
}

short Commit(void) { if (!device()) return 0; committed = dev; return 1; }
short Abort(void) { if (!device()) return 0; if (!autocommit) dev = committed; return 1; }

short GetErrorDetails(short *source, short *reason, short *data)
{
    *source = err_source; *reason = err_reason; *data = err_data;
    return err_source != 0;
}

/* ---- identity, status, switching ---- */

short ReadEpdID(int *id, short *hard, short *soft, short *flags)
{
    if (!device()) return 0;
    *id = epd_id; *hard = 3; *soft = 0x0210; *flags = (short)epd_flags;
    return 1;
}

short ReadEpdStatus(int *clock, int *realtime, short *issues, int *offtime, short *operating,
                    short *error, short *alarm, short *other, short *badsectors)
{
    if (!device()) return 0;
    *clock = epd_clock();
    *realtime = real_time();
    *issues = dev.issues;
    *offtime = dev.offtime + (dev.issued && !dev.on ? epd_clock() - dev.off_since : 0);
    *operating = (short)(dev.on | dev.fail << 1 | dev.issued << 2 | (now_ms() < dev.test_until) << 5);
    *error = dev.error; *alarm = dev.alarm; *other = dev.other;
    *badsectors = 0;
    return 1;
}

short EpdOn(void)
{
    if (!device()) return 0;
    if (!dev.on && dev.issued) dev.offtime += epd_clock() - dev.off_since;
    dev.on = 1;
    return 1;
}

short EpdOff(void)
{
    if (!device()) return 0;
    if (dev.on) dev.off_since = epd_clock();
    dev.on = 0;
    dev.test_until = 0;
    return 1;
}

short SetFailFlag(void) { if (!device()) return 0; dev.fail = 1; return 1; }
short ClearFailFlag(void) { if (!device()) return 0; dev.fail = 0; return 1; }
short ClearFaultFlags(void) { if (!device()) return 0; dev.error = 0; return 1; }
short ClearLatchedAlarms(void) { if (!device()) return 0; dev.alarm = dev.other = 0; return 1; }

/* The detector test runs for one second on a switched-on EPD and passes. */
short TestDetectors(void)
{
    if (!device()) return 0;
    if (!dev.on) return fail(SRC_DEVICE, WHY_SWITCHED_OFF, 0);
    dev.error &= ~8;
    dev.test_until = now_ms() + 1000;
    return 1;
}

/* ---- doses, peaks, counts ---- */

short ReadDosesQuality(int *gamma, int *neutron, int *hp10tot, int *hp07tot, short *knocks,
                       short *resets, short *quality)
{
    if (!device()) return 0;
    *gamma = dev.gamma; *neutron = dev.neutron;
    *hp10tot = dev.hp10tot; *hp07tot = dev.hp07tot;
    *knocks = 0; *resets = 0; *quality = 0;
    return 1;
}

short WriteDose(int gamma, int neutron)
{
    if (!device()) return 0;
    dev.gamma = gamma; dev.neutron = neutron;
    check_alarms(0, 0);
    return 1;
}

short WriteTotalDose(int hp10tot, int hp07tot)
{
    if (!device()) return 0;
    dev.hp10tot = hp10tot; dev.hp07tot = hp07tot;
    return 1;
}

short ClearDose(void) { if (!device()) return 0; dev.gamma = dev.neutron = 0; dev.part10 = dev.part07 = 0; return 1; }
short ClearTotalDose(void) { if (!device()) return 0; dev.hp10tot = dev.hp07tot = 0; return 1; }

short ClearPeakRates(void)
{
    if (!device()) return 0;
    dev.peak10 = dev.peak07 = dev.peak10t = dev.peak07t = 0;
    return 1;
}

short ReadPeaks(int *peak10, int *peak07, int *time10, int *time07)
{
    if (!device()) return 0;
    *peak10 = dev.peak10; *peak07 = dev.peak07; *time10 = dev.peak10t; *time07 = dev.peak07t;
    return 1;
}

/* Marks the start of a wearing period: the device clock and the dose counts at this moment. */
short BaseLineCounts(void)
{
    if (!device()) return 0;
    dev.base_clock = epd_clock();
    dev.base_counts[0] = dev.gamma; dev.base_counts[1] = dev.neutron;
    dev.base_counts[2] = dev.hp10tot; dev.base_counts[3] = dev.hp07tot;
    return 1;
}

short ReadBaseCounts(int *d1, int *d2, int *d3, int *d4, int *clock)
{
    if (!device()) return 0;
    *d1 = dev.base_counts[0]; *d2 = dev.base_counts[1];
    *d3 = dev.base_counts[2]; *d4 = dev.base_counts[3];
    *clock = dev.base_clock;
    return 1;
}

/* Declared with its arguments by value: nothing can come back. */
short ReadCounts(int d1, int d2, int d3, int d4, int clock)
{
    (void)d1; (void)d2; (void)d3; (void)d4; (void)clock;
    return device();
}

/* ---- thresholds and configuration ---- */

short ReadAlarmDoseThresholds(int *alarm1, int *alarm2, int *hp07)
{
    if (!device()) return 0;
    *alarm1 = dev.dosethr[0]; *alarm2 = dev.dosethr[1]; *hp07 = dev.dosethr[2];
    return 1;
}

short WriteAlarmDoseThresholds(int alarm1, int alarm2, int hp07)
{
    if (!device()) return 0;
    if (alarm1 < 0 || alarm2 < 0 || hp07 < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    dev.dosethr[0] = alarm1; dev.dosethr[1] = alarm2; dev.dosethr[2] = hp07;
    return 1;
}

short ReadAlarmRateThresholds(int *on1, int *on2, int *on07, int *off1, int *off2, int *off07)
{
    if (!device()) return 0;
    *on1 = dev.ratethr[0]; *on2 = dev.ratethr[1]; *on07 = dev.ratethr[2];
    *off1 = dev.ratethr[3]; *off2 = dev.ratethr[4]; *off07 = dev.ratethr[5];
    return 1;
}

short WriteAlarmRateThresholds(int on1, int on2, int on07, int off1, int off2, int off07)
{
    if (!device()) return 0;
    if (on1 < 0 || on2 < 0 || on07 < 0 || off1 < 0 || off2 < 0 || off07 < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    dev.ratethr[0] = on1; dev.ratethr[1] = on2; dev.ratethr[2] = on07;
    dev.ratethr[3] = off1; dev.ratethr[4] = off2; dev.ratethr[5] = off07;
    return 1;
}

/* The return time is a device clock value. */
short WriteReturnForReadTime(int returntime)
{
    if (!device()) return 0;
    dev.returntime = returntime;
    return 1;
}

short ReadConfig(short *countdown, int *returntime, short *chirp, short *telebaud, short *selftest,
                 short *batterytest, short *general, short *commstimeout, short *inhibit,
                 short *mintx, short *maxtx, short *randomise, short *doseinc)
{
    short *out[12] = { countdown, chirp, telebaud, selftest, batterytest, general, commstimeout,
                       inhibit, mintx, maxtx, randomise, doseinc };
    if (!device()) return 0;
    *returntime = dev.returntime;
    for (int i = 0; i < 12; i++) *out[i] = dev.config[i];
    return 1;
}

short WriteConfig(short countdown, int returntime, short chirp, short telebaud, short selftest,
                  short batterytest, short general, short commstimeout, short inhibit,
                  short mintx, short maxtx, short randomise, short doseinc)
{
    short in[12] = { countdown, chirp, telebaud, selftest, batterytest, general, commstimeout,
                     inhibit, mintx, maxtx, randomise, doseinc };
    if (!device()) return 0;
    dev.returntime = returntime;
    memcpy(dev.config, in, sizeof in);
    return 1;
}

/* The alarm configuration has 12 entries; at most len are copied. */
short ReadAlarmConfig(unsigned char *config, short lenconfig, unsigned char *duration, short lenduration)
{
    if (!device()) return 0;
    if (lenconfig > 0) memcpy(config, dev.alarm_config, min(lenconfig, ALARM_LEN));
    if (lenduration > 0) memcpy(duration, dev.alarm_duration, min(lenduration, ALARM_LEN));
    return 1;
}

short WriteAlarmConfig(unsigned char *config, short lenconfig, unsigned char *duration, short lenduration)
{
    if (!device()) return 0;
    if (lenconfig > 0) memcpy(dev.alarm_config, config, min(lenconfig, ALARM_LEN));
    if (lenduration > 0) memcpy(dev.alarm_duration, duration, min(lenduration, ALARM_LEN));
    return 1;
}

/* The display configuration has 55 bytes; at most len are copied. */
short ReadDisplayConfig(short *control, short *longswitch, short *doubleclick, short *defaulttime,
                        short *defaultpage, unsigned char *config, short len)
{
    if (!device()) return 0;
    *control = dev.display[0]; *longswitch = dev.display[1]; *doubleclick = dev.display[2];
    *defaulttime = dev.display[3]; *defaultpage = dev.display[4];
    if (len > 0) memcpy(config, dev.display_config, min(len, DISPLAY_LEN));
    return 1;
}

short WriteDisplayConfig(short control, short longswitch, short doubleclick, short defaulttime,
                         short defaultpage, unsigned char config, short len)
{
    if (!device()) return 0;
    dev.display[0] = control; dev.display[1] = longswitch; dev.display[2] = doubleclick;
    dev.display[3] = defaulttime; dev.display[4] = defaultpage;
    if (len > 0) memset(dev.display_config, config, min(len, DISPLAY_LEN));
    return 1;
}

/* No faults are ever stored: the error store holds zeros. */
short ReadErrorStore(int *times, short lentimes, unsigned char *codes, short lencodes)
{
    if (!device()) return 0;
    if (lentimes > 0) memset(times, 0, lentimes * sizeof(int));
    if (lencodes > 0) memset(codes, 0, lencodes);
    return 1;
}

/* ---- wearer, issue, return ---- */

short IssueEpd(const char *id, short len)
{
    if (!device()) return 0;
    if (!id || len < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    size_t n = strnlen(id, min(len, ID_LEN));
    memset(dev.wearer_id, 15, ID_LEN);
    for (size_t i = 0; i < n; i++) dev.wearer_id[i] = id[i] & 15;
    dev.issued = 1;
    dev.issues++;
    dev.offtime = 0;
    dev.off_since = epd_clock();
    return 1;
}

short DeIssueEpd(void)
{
    if (!device()) return 0;
    dev.issued = 0;
    memset(dev.wearer_id, 15, ID_LEN);
    dev.name[0] = 0;
    return 1;
}

short WriteWearerName(const char *name, short len)
{
    if (!device()) return 0;
    if (!name || len < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    size_t n = strnlen(name, min(len, NAME_LEN));
    memcpy(dev.name, name, n);
    dev.name[n] = 0;
    return 1;
}

/* Both fill at most len characters and a terminator. */
short ReadWearerName(char *name, short len)
{
    if (!device()) return 0;
    if (!name || len < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    size_t n = strnlen(dev.name, min(len, NAME_LEN));
    memcpy(name, dev.name, n);
    name[n] = 0;
    return 1;
}

short ReadWearerID(char *id, short len)
{
    if (!device()) return 0;
    if (!id || len < 0) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    int n = min(len, ID_LEN);
    memcpy(id, dev.wearer_id, n);
    id[n] = 0;
    return 1;
}

/* Declared with single bytes by value: nothing can come back. */
short ReadWearer(unsigned char id, short lenid, unsigned char name, short lenname)
{
    (void)id; (void)lenid; (void)name; (void)lenname;
    return device();
}

/* ---- host memory for ReadMemory ---- */

void intAllocateMemory(int size)
{
    free(memory);
    memory = size > 0 ? calloc(size, 1) : NULL;
    memory_size = memory ? size : 0;
}

short ReleaseMemory(int start)
{
    (void)start;
    if (!memory) return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    free(memory);
    memory = NULL;
    memory_size = 0;
    return 1;
}

short ReadMemory(int start, short offset, short size, char *buffer)
{
    setup();
    if (!buffer || start < 0 || offset < 0 || size < 0 || start + offset + size > memory_size)
        return fail(SRC_DEVICE, WHY_ARGUMENT, 0);
    memcpy(buffer, memory + start + offset, size);
    return 1;
}
