/*
 * Stand-in for the SiUSBXp USB driver and the cooler device: a shared library with the driver's
 * entry points that the programs call, behind which a simulated cooler answers the frames written
 * to it. It is loaded for "SiUSBXp.dll" (built as libSiUSBXp.so, see ../Makefile).
 *
 * Settings (environment variables, read at each call):
 *   SIUSBXP_DEVICES     devices, ';'-separated, each NAME or NAME:VID:PID (VID/PID hex text,
 *                       default 2433:b200). Unset or empty: no devices. A NAME ending in "~" is a
 *                       device in firmware update mode.
 *   SIUSBXP_LIQUID_TEMP liquid temperature in degrees C (decimal, default 30.0, kept to 0..255.9).
 *   SIUSBXP_FIRMWARE    firmware revision "major.minor.revision.build" (default 1.0.2.0).
 *   SIUSBXP_RECORD      file: each SI_Write appends one line, the bytes handed to it as
 *                       space-separated 2-digit hex (an empty line for a zero-length write).
 *   SIUSBXP_FAIL_READ   1: SI_Read succeeds but returns half the bytes; 2: SI_Read fails with
 *                       SI_READ_ERROR and no bytes.
 *   SIUSBXP_FAIL_WRITE  1: SI_Write succeeds but takes half the bytes; 2: it fails with
 *                       SI_WRITE_ERROR and takes none. The frame is recorded either way.
 *   SIUSBXP_FAN_STALL   1: the fan reads 0 RPM.      SIUSBXP_PUMP_STALL  1: the pump reads 0 RPM.
 *
 * Handles are the device number + 1, kept in the pointer-sized slot. SI_Open starts the device
 * from its power-on state: mode extreme, setpoint 30 C, offset 10 C, no curve, no override.
 *
 * Frames: a 32-byte write is a panel datagram, a shorter one a library command.
 *   Panel  $10 runtime: byte 6 = mode (0 extreme, 1 silent, 2 user, any other extreme); a reply
 *              is queued. The bootloader packet is a $10 frame too (byte 2 = $FF, byte 7 = $99).
 *          $11 display line: byte 1 line, bytes 2..21 text; no reply.
 *          $12 user profile: byte 1 setpoint C, byte 5 mode, byte 6 offset C (0 counts as 1);
 *              no reply.
 *   Library 16 RUNTIME (19 bytes, LED settings): a reply is queued.
 *           17 PROFILE (14 bytes): bytes 2..7 temperatures C, 8..13 fan speeds %; the curve
 *              replaces any override; no reply.
 *           18 OVERRIDE (2 bytes): byte 1 fan speed %, held until the next PROFILE; a reply is
 *              queued.
 *   Other commands are taken and ignored. The device keeps one reply: a new one replaces an
 *   unread one, and SI_Read takes it. With no reply queued, SI_Read times out.
 *
 * Reply (32 bytes, computed when read): bytes 0-1 fan RPM (high byte first), 8-9 pump RPM,
 * 10 whole degrees and 14 tenths of the liquid temperature, 11 the command answered (16 or 18),
 * 13 minutes since SI_Open (up to 255), 23-26 the firmware revision (RUNTIME replies only).
 *
 * Fan model, T = liquid temperature, S = setpoint, O = offset:
 *   override P%           fan = 25 * P RPM (100% = 2500 RPM)
 *   else a PROFILE curve  fan = 25 * (curve at T) RPM: the points up to the first one whose
 *                         temperature does not rise, straight lines between them, flat outside
 *   else by mode          extreme: 1000 + 150 * (T - S), kept to 1000..2400
 *                         silent:   600 +  60 * (T - S), kept to  600..1600
 *                         user:     600 + 1800 * (T - S) / O, kept to 600..2400
 * Pump: extreme 3000, silent 2000, user 2600 RPM.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define SI_SUCCESS 0x00
#define SI_DEVICE_NOT_FOUND 0xFF
#define SI_INVALID_HANDLE 0x01
#define SI_READ_ERROR 0x02
#define SI_WRITE_ERROR 0x04
#define SI_INVALID_PARAMETER 0x06
#define SI_READ_TIMED_OUT 0x0D
#define SI_RX_EMPTY 0x00
#define SI_RX_READY 0x02

#define MAX_DEVICES 16
#define REPLY_LEN 32
#define PANEL_LEN 32
#define STR_LEN 256

struct device {
	int open;
	time_t opened;
	int mode, setpoint, offset;
	int points;
	uint8_t curve_temp[6], curve_speed[6];
	int override;
	int reply;
};

static struct device devices[MAX_DEVICES];
static uint32_t read_timeout, write_timeout;

static int setting(const char *name)
{
	const char *v = getenv(name);
	return v ? atoi(v) : 0;
}

/* Copies field f (0 name, 1 VID, 2 PID) of device n from SIUSBXP_DEVICES; returns the number of
 * devices when n is past the list, so that -1 asks for the count only. */
static int device_field(int n, int f, char *out)
{
	const char *p = getenv("SIUSBXP_DEVICES");
	int count = 0;
	while (p && *p) {
		const char *end = strchr(p, ';');
		size_t len = end ? (size_t)(end - p) : strlen(p);
		if (len > 0 && count < MAX_DEVICES) {
			if (count == n) {
				char entry[STR_LEN * 3];
				char *fields[3] = {entry, "2433", "b200"};
				char *colon;
				if (len >= sizeof entry)
					len = sizeof entry - 1;
				memcpy(entry, p, len);
				entry[len] = 0;
				if ((colon = strchr(entry, ':')) != NULL) {
					*colon = 0;
					fields[1] = colon + 1;
					if ((colon = strchr(fields[1], ':')) != NULL) {
						*colon = 0;
						fields[2] = colon + 1;
					}
				}
				snprintf(out, STR_LEN, "%s", fields[f]);
				return n;
			}
			count++;
		}
		p = end ? end + 1 : NULL;
	}
	return count;
}

static int device_count(void)
{
	return device_field(-1, 0, NULL);
}

static struct device *device_of(void *handle)
{
	uintptr_t h = (uintptr_t)handle;
	if (h < 1 || h > MAX_DEVICES || !devices[h - 1].open)
		return NULL;
	return &devices[h - 1];
}

/* Liquid temperature in tenths of a degree. */
static int liquid_tenths(void)
{
	const char *v = getenv("SIUSBXP_LIQUID_TEMP");
	double t = (v && *v) ? atof(v) : 30.0;
	if (t < 0)
		t = 0;
	if (t > 255.9)
		t = 255.9;
	return (int)(t * 10 + 0.5);
}

static int clamp(int v, int lo, int hi)
{
	return v < lo ? lo : (v > hi ? hi : v);
}

/* Fan speed in percent from the PROFILE curve at t10 tenths of a degree. */
static int curve_percent(const struct device *d, int t10)
{
	int i;
	if (t10 <= d->curve_temp[0] * 10)
		return d->curve_speed[0];
	for (i = 1; i < d->points; i++) {
		int t0 = d->curve_temp[i - 1] * 10, t1 = d->curve_temp[i] * 10;
		int s0 = d->curve_speed[i - 1], s1 = d->curve_speed[i];
		if (t10 <= t1)
			return s0 + (s1 - s0) * (t10 - t0) / (t1 - t0);
	}
	return d->curve_speed[d->points - 1];
}

static int fan_rpm(const struct device *d, int t10)
{
	int above = t10 - d->setpoint * 10;
	if (setting("SIUSBXP_FAN_STALL") == 1)
		return 0;
	if (d->override >= 0)
		return 25 * d->override;
	if (d->points > 0)
		return 25 * clamp(curve_percent(d, t10), 0, 100);
	switch (d->mode) {
	case 1:
		return clamp(600 + 60 * above / 10, 600, 1600);
	case 2:
		return clamp(600 + 1800 * above / (10 * d->offset), 600, 2400);
	default:
		return clamp(1000 + 150 * above / 10, 1000, 2400);
	}
}

static int pump_rpm(const struct device *d)
{
	if (setting("SIUSBXP_PUMP_STALL") == 1)
		return 0;
	return d->mode == 1 ? 2000 : (d->mode == 2 ? 2600 : 3000);
}

static void build_reply(const struct device *d, uint8_t *r)
{
	int t10 = liquid_tenths();
	int fan = fan_rpm(d, t10), pump = pump_rpm(d);
	long minutes = (long)(time(NULL) - d->opened) / 60;
	memset(r, 0, REPLY_LEN);
	r[0] = (uint8_t)(fan >> 8);
	r[1] = (uint8_t)(fan & 0xFF);
	r[8] = (uint8_t)(pump >> 8);
	r[9] = (uint8_t)(pump & 0xFF);
	r[10] = (uint8_t)(t10 / 10);
	r[11] = (uint8_t)d->reply;
	r[13] = (uint8_t)(minutes > 255 ? 255 : minutes);
	r[14] = (uint8_t)(t10 % 10);
	if (d->reply == 16) {
		const char *v = getenv("SIUSBXP_FIRMWARE");
		unsigned fw[4] = {1, 0, 2, 0};
		if (v && *v)
			sscanf(v, "%u.%u.%u.%u", &fw[0], &fw[1], &fw[2], &fw[3]);
		r[23] = (uint8_t)fw[0];
		r[24] = (uint8_t)fw[1];
		r[25] = (uint8_t)fw[2];
		r[26] = (uint8_t)fw[3];
	}
}

static void record(const uint8_t *buf, uint32_t n)
{
	const char *path = getenv("SIUSBXP_RECORD");
	FILE *f;
	uint32_t i;
	if (!path || !*path || (f = fopen(path, "a")) == NULL)
		return;
	for (i = 0; i < n; i++)
		fprintf(f, i ? " %02x" : "%02x", buf[i]);
	fputc('\n', f);
	fclose(f);
}

static void panel_frame(struct device *d, const uint8_t *b)
{
	switch (b[0]) {
	case 0x10:
		d->mode = b[6] > 2 ? 0 : b[6];
		d->reply = 16;
		break;
	case 0x12:
		d->setpoint = b[1];
		d->mode = b[5] > 2 ? 0 : b[5];
		d->offset = b[6] ? b[6] : 1;
		break;
	}
}

static void library_frame(struct device *d, const uint8_t *b, uint32_t n)
{
	int i;
	if (n < 2)
		return;
	switch (b[0]) {
	case 16:
		d->reply = 16;
		break;
	case 17:
		if (n < 14)
			return;
		d->points = 1;
		for (i = 0; i < 6; i++) {
			d->curve_temp[i] = b[2 + i];
			d->curve_speed[i] = b[8 + i];
		}
		while (d->points < 6 && d->curve_temp[d->points] > d->curve_temp[d->points - 1])
			d->points++;
		d->override = -1;
		break;
	case 18:
		d->override = b[1] > 100 ? 100 : b[1];
		d->reply = 18;
		break;
	}
}

int SI_GetNumDevices(uint32_t *num)
{
	if (!num)
		return SI_INVALID_PARAMETER;
	*num = (uint32_t)device_count();
	return *num ? SI_SUCCESS : SI_DEVICE_NOT_FOUND;
}

int SI_GetProductString(uint32_t n, char *buf, uint32_t flags)
{
	char name[STR_LEN], vid[STR_LEN], pid[STR_LEN];
	if (!buf || flags > 4)
		return SI_INVALID_PARAMETER;
	if (n >= (uint32_t)device_count())
		return SI_DEVICE_NOT_FOUND;
	device_field((int)n, 0, name);
	device_field((int)n, 1, vid);
	device_field((int)n, 2, pid);
	switch (flags) {
	case 0:
		snprintf(buf, STR_LEN, "%s", name);
		break;
	case 1:
		snprintf(buf, STR_LEN, "Cooler controller %s", name);
		break;
	case 2:
		snprintf(buf, STR_LEN, "usb#vid_%s&pid_%s#%s", vid, pid, name);
		break;
	case 3:
		snprintf(buf, STR_LEN, "%s", vid);
		break;
	default:
		snprintf(buf, STR_LEN, "%s", pid);
		break;
	}
	return SI_SUCCESS;
}

int SI_Open(uint32_t n, void **handle)
{
	struct device *d;
	if (!handle)
		return SI_INVALID_PARAMETER;
	if (n >= (uint32_t)device_count() || n >= MAX_DEVICES)
		return SI_DEVICE_NOT_FOUND;
	d = &devices[n];
	memset(d, 0, sizeof *d);
	d->open = 1;
	d->opened = time(NULL);
	d->setpoint = 30;
	d->offset = 10;
	d->override = -1;
	*handle = (void *)(uintptr_t)(n + 1);
	return SI_SUCCESS;
}

int SI_Close(void *handle)
{
	struct device *d = device_of(handle);
	if (!d)
		return SI_INVALID_HANDLE;
	d->open = 0;
	return SI_SUCCESS;
}

int SI_Write(void *handle, uint8_t *buf, uint32_t n, uint32_t *written, void *overlapped)
{
	struct device *d = device_of(handle);
	int fail = setting("SIUSBXP_FAIL_WRITE");
	(void)overlapped;
	if (!d)
		return SI_INVALID_HANDLE;
	if (!written || (n && !buf))
		return SI_INVALID_PARAMETER;
	record(buf, n);
	*written = 0;
	if (fail == 2)
		return SI_WRITE_ERROR;
	if (fail == 1) {
		*written = n / 2;
		return SI_SUCCESS;
	}
	if (n == PANEL_LEN)
		panel_frame(d, buf);
	else
		library_frame(d, buf, n);
	*written = n;
	return SI_SUCCESS;
}

int SI_Read(void *handle, uint8_t *buf, uint32_t n, uint32_t *read, void *overlapped)
{
	struct device *d = device_of(handle);
	uint8_t reply[REPLY_LEN];
	int fail = setting("SIUSBXP_FAIL_READ");
	(void)overlapped;
	if (!d)
		return SI_INVALID_HANDLE;
	if (!read || !buf)
		return SI_INVALID_PARAMETER;
	*read = 0;
	if (fail == 2)
		return SI_READ_ERROR;
	if (!d->reply)
		return SI_READ_TIMED_OUT;
	build_reply(d, reply);
	d->reply = 0;
	if (n > REPLY_LEN)
		n = REPLY_LEN;
	if (fail == 1)
		n /= 2;
	memcpy(buf, reply, n);
	*read = n;
	return SI_SUCCESS;
}

int SI_CheckRXQueue(void *handle, uint32_t *bytes, uint32_t *status)
{
	struct device *d = device_of(handle);
	if (!d)
		return SI_INVALID_HANDLE;
	if (!bytes || !status)
		return SI_INVALID_PARAMETER;
	*bytes = d->reply ? REPLY_LEN : 0;
	*status = d->reply ? SI_RX_READY : SI_RX_EMPTY;
	return SI_SUCCESS;
}

int SI_SetTimeouts(uint32_t rd, uint32_t wr)
{
	read_timeout = rd;
	write_timeout = wr;
	return SI_SUCCESS;
}
