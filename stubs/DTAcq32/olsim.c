/*
 * Replaces the board driver libraries OLDAAPI32.DLL, OLMEM32.DLL, OLMEMSUP.DLL and oldsp32.dll
 * (data acquisition, buffer memory, memory support and signal processing) for the simulated board.
 * Holds the functions mellarex.Drivers.OpenLayers.Easy declares and calls, and the buffer access
 * (olDmGetBufferPtr, olDmGetMaxSamples, olDmGetDataWidth, olDmSetValidSamples) through which the
 * simulated DTAcq32 control fills the same buffers by handle. Built by DTAcq32StandIn.csproj as
 * libolsim.so; 010's dllmap points the four library names at it.
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <stdio.h>
#include <math.h>

#define OLNOERROR 0
#define OLBADHDEV 125   /* the code the callers treat as "device not open" */
#define OLBADHBUF 20
#define OLNOMEM 21
#define OLBADARG 22

#define DEVICE_BASE 0x4000 /* the simulated control's hDev is DEVICE_BASE + board index */
#define MAX_BOARDS 100
#define MAX_BUFFERS 4096

typedef struct { void *data; uint32_t samples, width, valid; } buffer_t;
static buffer_t buffers[MAX_BUFFERS]; /* handle = slot + 1 */

static buffer_t *buf(int32_t h)
{
  if (h < 1 || h > MAX_BUFFERS || !buffers[h - 1].data) return NULL;
  return &buffers[h - 1];
}

static void put(char *out, int16_t max, const char *text)
{
  if (!out || max <= 0) return;
  size_t n = strlen(text);
  if (n > (size_t)max - 1) n = (size_t)max - 1;
  memcpy(out, text, n);
  out[n] = 0;
}

static int board(int32_t hdev) { return (hdev >= DEVICE_BASE && hdev < DEVICE_BASE + MAX_BOARDS) ? hdev - DEVICE_BASE : -1; }

static const char *message(int32_t code)
{
  switch (code) {
  case OLNOERROR: return "No error";
  case OLBADHDEV: return "Invalid device handle";
  case OLBADHBUF: return "Invalid buffer handle";
  case OLNOMEM: return "Not enough memory";
  case OLBADARG: return "Invalid argument";
  default: return "Unknown error";
  }
}

/* ---- OLDAAPI32 ---- */
void olDaGetErrorString(int32_t code, char *msg, int16_t max) { put(msg, max, message(code)); }
void olDmGetErrorString(int32_t code, char *msg, int16_t max) { put(msg, max, message(code)); }
void olDspGetErrorString(int32_t code, char *msg, int16_t max) { put(msg, max, message(code)); }

int32_t olDaGetVersion(char *version, int16_t max) { put(version, max, "6.0 simulated"); return OLNOERROR; }

int32_t olDaGetDriverVersion(int32_t hdev, char *version, int16_t max)
{
  if (board(hdev) < 0) return OLBADHDEV;
  put(version, max, "1.0 sim");
  return OLNOERROR;
}

int32_t olDaGetDeviceName(int32_t hdev, char *name, int16_t max)
{
  char text[32];
  if (board(hdev) < 0) return OLBADHDEV;
  snprintf(text, sizeof text, "SimBoard%d", board(hdev));
  put(name, max, text);
  return OLNOERROR;
}

/* Board names are SimBoard<n>; the driver is the simulator and n the instance number. */
int32_t olDaGetBoardInfo(const char *name, char *driver, char *model, int16_t max, int32_t *instance)
{
  if (!name || strncmp(name, "SimBoard", 8) != 0 || name[8] < '0' || name[8] > '9') return OLBADARG;
  put(driver, max, "OLSIM");
  put(model, max, "Simulated DT board");
  if (instance) *instance = atoi(name + 8);
  return OLNOERROR;
}

/* Identifies the simulated board: USB bus, vendor 0x5A51, device 0x0001, product 0x0100 and the
 * serial number 710001 + board index. */
int32_t olDaGetHardwareInfo(int32_t hdev, int32_t *bus, uint16_t *vendor, uint16_t *device, uint16_t *product,
                            uint32_t *serial, uint32_t *reserved, uint32_t *driverInfo)
{
  int b = board(hdev);
  if (b < 0) return OLBADHDEV;
  if (bus) *bus = 0;
  if (vendor) *vendor = 0x5A51;
  if (device) *device = 0x0001;
  if (product) *product = 0x0100;
  if (serial) *serial = 710001u + (uint32_t)b;
  if (reserved) *reserved = 0;
  if (driverInfo) *driverInfo = 0;
  return OLNOERROR;
}

int32_t olDaReleaseDASS(int32_t hdass) { return hdass ? OLNOERROR : OLBADARG; }

/* ---- OLMEM32 ---- */
int32_t olDmCallocBuffer(int16_t winFlags, int16_t extFlags, int32_t samples, int16_t width, int32_t *handle)
{
  (void)winFlags; (void)extFlags;
  if (!handle || samples <= 0 || (width != 1 && width != 2 && width != 4 && width != 8)) return OLBADARG;
  for (int i = 0; i < MAX_BUFFERS; i++) {
    if (!buffers[i].data) {
      void *p = calloc((size_t)samples, (size_t)width);
      if (!p) return OLNOMEM;
      buffers[i].data = p; buffers[i].samples = (uint32_t)samples; buffers[i].width = (uint32_t)width; buffers[i].valid = 0;
      *handle = i + 1;
      return OLNOERROR;
    }
  }
  return OLNOMEM;
}

int32_t olDmFreeBuffer(int32_t h)
{
  buffer_t *b = buf(h);
  if (!b) return OLBADHBUF;
  free(b->data);
  memset(b, 0, sizeof *b);
  return OLNOERROR;
}

int32_t olDmGetValidSamples(int32_t h, int32_t *n) { buffer_t *b = buf(h); if (!b) return OLBADHBUF; if (n) *n = (int32_t)b->valid; return OLNOERROR; }
int32_t olDmSetValidSamples(int32_t h, int32_t n) { buffer_t *b = buf(h); if (!b || n < 0 || (uint32_t)n > b->samples) return OLBADHBUF; b->valid = (uint32_t)n; return OLNOERROR; }
int32_t olDmGetMaxSamples(int32_t h, int32_t *n) { buffer_t *b = buf(h); if (!b) return OLBADHBUF; if (n) *n = (int32_t)b->samples; return OLNOERROR; }
int32_t olDmGetDataWidth(int32_t h, int32_t *w) { buffer_t *b = buf(h); if (!b) return OLBADHBUF; if (w) *w = (int32_t)b->width; return OLNOERROR; }
int32_t olDmGetBufferPtr(int32_t h, void **p) { buffer_t *b = buf(h); if (!b) return OLBADHBUF; if (p) *p = b->data; return OLNOERROR; }

/* Copies the valid samples, at most max of them, as they are stored. */
int32_t olDmCopyFromBuffer(int32_t h, void *data, int32_t max)
{
  buffer_t *b = buf(h);
  if (!b) return OLBADHBUF;
  if (!data || max < 0) return OLBADARG;
  uint32_t n = b->valid < (uint32_t)max ? b->valid : (uint32_t)max;
  memcpy(data, b->data, (size_t)n * b->width);
  return OLNOERROR;
}

/* ---- OLMEMSUP ---- */
/* Copies channel `channel` of `count` interleaved channels, at most *samples of them, and
 * returns the number copied in *samples. */
int32_t olDmCopyChannelFromBuffer(int32_t h, int16_t channel, int16_t count, void *data, int32_t *samples)
{
  buffer_t *b = buf(h);
  if (!b) return OLBADHBUF;
  if (!data || !samples || count <= 0 || channel < 0 || channel >= count) return OLBADARG;
  uint32_t n = 0, w = b->width;
  for (uint32_t i = (uint32_t)channel; i < b->valid && n < (uint32_t)*samples; i += (uint32_t)count, n++)
    memcpy((char *)data + (size_t)n * w, (char *)b->data + (size_t)i * w, w);
  *samples = (int32_t)n;
  return OLNOERROR;
}

/* ---- oldsp32 ---- */
/* Converts the raw codes of `in` (offset binary when encoding is 0, two's complement when 1) to
 * Single volts in `out`: code * (max - min) / 2^bits + min, or + the range's middle for two's
 * complement. */
int32_t olDspInputToVolts(int32_t in, int32_t out, int32_t encoding, float min, float max, int16_t bits)
{
  buffer_t *a = buf(in), *v = buf(out);
  if (!a || !v) return OLBADHBUF;
  if (v->width != 4 || v->samples < a->valid || bits <= 0 || bits > 32 || (encoding != 0 && encoding != 1)) return OLBADARG;
  double span = ldexp(1.0, bits), step = ((double)max - (double)min) / span;
  double base = encoding == 1 ? ((double)max + (double)min) / 2.0 : (double)min;
  for (uint32_t i = 0; i < a->valid; i++) {
    double code;
    if (a->width == 2) code = encoding == 1 ? (double)((int16_t *)a->data)[i] : (double)((uint16_t *)a->data)[i];
    else if (a->width == 4) code = encoding == 1 ? (double)((int32_t *)a->data)[i] : (double)((uint32_t *)a->data)[i];
    else return OLBADARG;
    ((float *)v->data)[i] = (float)(code * step + base);
  }
  v->valid = a->valid;
  return OLNOERROR;
}
