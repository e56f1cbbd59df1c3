/*
 * Stand-in for the vendor driver PulsarAPI.dll and the strobe controller behind it.
 * Neither can be had here, so this library simulates one controller per port in memory;
 * nothing goes over USB or a network. Built with gcc into libPulsarAPI.so, which App.config
 * maps Lib "PulsarAPI.dll" and each decorated alias to.
 *
 * Setting: PULSAR_STUB_HEADS lists the channels that have a light head, e.g. "1" or "" for
 * none. It is read on every call, so a run can take a head away. Unset means both heads.
 */
#include <math.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define NUM_CHAN 4
#define NUM_PORTS 256
#define MAX_CURRENT 50.0f
#define MAX_WIDTH 100000
#define MAX_FREQ 10000
/* The light head's rule: a pulse may carry I*I*width up to PULSE_ENERGY (A^2 us), and on
   average the head takes CONTINUOUS_CURRENT amps. */
#define PULSE_ENERGY 400000.0f
#define CONTINUOUS_CURRENT 2.0f

enum { E_SUCCESS, E_PORT, E_ADDRESS, E_CHANNEL, E_PARAM, E_NO_HEAD, E_COUNT };
static const char *error_names[E_COUNT] = { "E_SUCCESS", "E_PORT", "E_ADDRESS", "E_CHANNEL",
                                            "E_PARAM", "E_NO_HEAD" };
static const char *error_texts[E_COUNT] = {
    "No error.", "The port is not open or not valid.", "The address is not a dotted IPv4 address.",
    "The channel is out of range.", "A value is out of range.", "No light head is connected." };

typedef struct { /* API_CHAN_CONFIG_STRUCT_T, 24 bytes */
    unsigned char trigger, rising, mode, reserved_byte;
    int repeat_cnt;
    short delay;
    float current;
    int width, offtime;
} chan_config;

typedef struct {
    int open;
    chan_config config[NUM_CHAN][2]; /* [channel][default, active] */
    char ip[16], subnet[16], gateway[16];
    unsigned char stored[256];
    unsigned char slew_rate[2], diff_trigger[2], limit48v, disable_prot;
    unsigned char triggered; /* API_TRIG_IN bits of the channels fired by api_trigger */
} device;

static device devices[NUM_PORTS];

static void copy_out(char *buffer, const char *text, int size) {
    if (buffer && size > 0) snprintf(buffer, size, "%s", text);
}

static int valid_address(const char *addr) {
    unsigned a, b, c, d;
    char extra;
    return addr && sscanf(addr, "%u.%u.%u.%u%c", &a, &b, &c, &d, &extra) == 4 &&
           a < 256 && b < 256 && c < 256 && d < 256;
}

static int has_head(int chan) {
    const char *heads = getenv("PULSAR_STUB_HEADS");
    return !heads || strchr(heads, '0' + chan) != NULL;
}

static void default_tcp(device *dev) {
    strcpy(dev->ip, "0.0.0.0");
    strcpy(dev->subnet, "255.255.255.0");
    strcpy(dev->gateway, "0.0.0.0");
}

static device *open_device(unsigned char port) {
    device *dev = &devices[port];
    if (!dev->open) {
        memset(dev, 0, sizeof *dev);
        dev->open = 1;
        default_tcp(dev);
        for (int ch = 0; ch < NUM_CHAN; ch++)
            for (int t = 0; t < 2; t++) {
                chan_config *c = &dev->config[ch][t];
                c->trigger = 1;
                c->rising = 1;
                c->current = 1.0f;
                c->width = 1000;
                c->offtime = 1000;
                c->repeat_cnt = 1000;
            }
    }
    return dev;
}

static device *get_device(unsigned char port) {
    return devices[port].open ? &devices[port] : NULL;
}

static int check_channel(unsigned char port, unsigned char chan) {
    if (!get_device(port)) return E_PORT;
    return chan >= 1 && chan <= NUM_CHAN ? E_SUCCESS : E_CHANNEL;
}

static float max_current(int chan, int width) {
    if (!has_head(chan)) return 0.0f;
    float current = sqrtf(PULSE_ENERGY / (width > 1 ? width : 1));
    return current < MAX_CURRENT ? current : MAX_CURRENT;
}

short api_get_dll_version(void) { return 0x0102; }

short api_get_error_name(short code, char *name, short len) {
    if (code < 0 || code >= E_COUNT) return E_PARAM;
    copy_out(name, error_names[code], len);
    return E_SUCCESS;
}

short api_get_error_text(short code, char *text, short len) {
    if (code < 0 || code >= E_COUNT) return E_PARAM;
    copy_out(text, error_texts[code], len);
    return E_SUCCESS;
}

short api_init(unsigned char port, const char *product_name, const char *serial_num) {
    if (port > 3) return E_PORT;
    open_device(port);
    return E_SUCCESS;
}

short api_connect(unsigned char port, const char *product_name, const char *addr) {
    if (!valid_address(addr)) return E_ADDRESS;
    copy_out(open_device(port)->ip, addr, 16);
    return E_SUCCESS;
}

short api_get_pulsar_version(unsigned char port, char *fw, char *hw, char *serial) {
    char text[32];
    if (!get_device(port)) return E_PORT;
    copy_out(fw, "FW 2.05", 256);
    copy_out(hw, "HW C", 256);
    snprintf(text, sizeof text, "SN%06d", 100 + port);
    copy_out(serial, text, 256);
    return E_SUCCESS;
}

short api_get_user_data(unsigned char port, short *rotary, unsigned char *dip, unsigned char *trig,
                        unsigned char *connect, unsigned char *supply, unsigned char *expansion) {
    if (!get_device(port)) return E_PORT;
    *rotary = 0;
    *dip = *expansion = 0;
    *trig = devices[port].triggered;
    *connect = 0x2 | (has_head(1) || has_head(2) ? 0x1 : 0); /* USB detect, light head detect */
    *supply = 0x1 | 0x2 | 0x4;                              /* main power, LV and HV on */
    return E_SUCCESS;
}

short api_get_channel_config(unsigned char port, unsigned char chan, unsigned char type,
                             chan_config *config) {
    int err = check_channel(port, chan);
    if (err) return err;
    if (type & 2) *config = devices[port].config[chan - 1][1];
    else if (type & 1) *config = devices[port].config[chan - 1][0];
    else return E_PARAM;
    return E_SUCCESS;
}

short api_set_channel_config(unsigned char port, unsigned char chan, unsigned char type,
                             chan_config *config) {
    int err = check_channel(port, chan);
    if (err) return err;
    if (!(type & 3) || config->current < 0 || config->current > MAX_CURRENT ||
        config->width < 0 || config->width > MAX_WIDTH)
        return E_PARAM;
    if (type & 1) devices[port].config[chan - 1][0] = *config;
    if (type & 2) devices[port].config[chan - 1][1] = *config;
    return E_SUCCESS;
}

short api_trigger(unsigned char port, unsigned char trig) {
    int err = check_channel(port, trig);
    if (err) return err;
    if (!has_head(trig)) return E_NO_HEAD;
    devices[port].triggered |= 1 << (trig - 1);
    return E_SUCCESS;
}

short api_calc_max_current(unsigned char port, unsigned char ch, int width, float *current) {
    int err = check_channel(port, ch);
    if (err) return err;
    if (width < 0 || width > MAX_WIDTH) return E_PARAM;
    *current = max_current(ch, width);
    return E_SUCCESS;
}

short api_calc_max_width(unsigned char port, unsigned char ch, float current, int *width) {
    int err = check_channel(port, ch);
    if (err) return err;
    if (current < 0 || current > MAX_CURRENT) return E_PARAM;
    if (!has_head(ch)) *width = 0;
    else if (current * current * MAX_WIDTH <= PULSE_ENERGY) *width = MAX_WIDTH;
    else *width = (int)(PULSE_ENERGY / (current * current));
    return E_SUCCESS;
}

short api_calc_max_freq(unsigned char port, unsigned char ch, int width, float current, short *freq) {
    int err = check_channel(port, ch);
    if (err) return err;
    if (width < 0 || width > MAX_WIDTH || current < 0 || current > MAX_CURRENT) return E_PARAM;
    /* The head cools between pulses: the duty cycle may reach (CONTINUOUS_CURRENT / I)^2. */
    double duty = current > CONTINUOUS_CURRENT ? pow(CONTINUOUS_CURRENT / current, 2) : 1.0;
    double f = width > 0 ? duty * 1e6 / width : MAX_FREQ;
    *freq = (short)(f < MAX_FREQ ? f : MAX_FREQ);
    return E_SUCCESS;
}

short api_get_light_data(unsigned char port, unsigned char *sig_model, unsigned char *sig1_id,
                         char *sig2_pn, char *sig2_sn) {
    if (!get_device(port)) return E_PORT;
    *sig_model = has_head(1) ? 1 : 0;
    *sig1_id = has_head(2) ? 1 : 0;
    copy_out(sig2_pn, "LH-100", 256);
    copy_out(sig2_sn, "LH0001", 256);
    return E_SUCCESS;
}

short api_get_stored_data(unsigned char port, unsigned char *data, unsigned char length) {
    if (!get_device(port)) return E_PORT;
    memcpy(data, devices[port].stored, length);
    return E_SUCCESS;
}

short api_set_stored_data(unsigned char port, unsigned char *data, unsigned char length) {
    if (!get_device(port)) return E_PORT;
    memcpy(devices[port].stored, data, length);
    return E_SUCCESS;
}

short api_get_pulsar_ipaddr(unsigned char port, char *ip, char *subnet, char *gateway, char *mac) {
    char text[20];
    device *dev = get_device(port);
    if (!dev) return E_PORT;
    copy_out(ip, dev->ip, 20);
    copy_out(subnet, dev->subnet, 20);
    copy_out(gateway, dev->gateway, 20);
    snprintf(text, sizeof text, "00:50:C2:00:01:%02X", port);
    copy_out(mac, text, 20);
    return E_SUCCESS;
}

short api_set_pulsar_ipaddr(unsigned char port, const char *ip, const char *subnet, const char *gateway) {
    device *dev = get_device(port);
    if (!dev) return E_PORT;
    if (!valid_address(ip) || !valid_address(subnet) || !valid_address(gateway)) return E_ADDRESS;
    copy_out(dev->ip, ip, 16);
    copy_out(dev->subnet, subnet, 16);
    copy_out(dev->gateway, gateway, 16);
    return E_SUCCESS;
}

short api_reset_default_tcp(unsigned char port) {
    device *dev = get_device(port);
    if (!dev) return E_PORT;
    default_tcp(dev);
    return E_SUCCESS;
}

short api_get_configuration(unsigned char port, unsigned char *slew_rate, unsigned char *diff_trigger,
                            unsigned char *limit48v, unsigned char *disable_prot) {
    device *dev = get_device(port);
    if (!dev) return E_PORT;
    memcpy(slew_rate, dev->slew_rate, 2);
    memcpy(diff_trigger, dev->diff_trigger, 2);
    *limit48v = dev->limit48v;
    *disable_prot = dev->disable_prot;
    return E_SUCCESS;
}

short api_set_configuration(unsigned char port, unsigned char *slew_rate, unsigned char *diff_trigger,
                            unsigned char limit48v, unsigned char disable_prot) {
    device *dev = get_device(port);
    if (!dev) return E_PORT;
    if (slew_rate[0] > 3 || slew_rate[1] > 3) return E_PARAM;
    memcpy(dev->slew_rate, slew_rate, 2);
    memcpy(dev->diff_trigger, diff_trigger, 2);
    dev->limit48v = limit48v;
    dev->disable_prot = disable_prot;
    return E_SUCCESS;
}
