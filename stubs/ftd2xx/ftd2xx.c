/*
 * Stand-in for FTDI's D2XX driver (libftd2xx.so, loaded by Mono for DllImport "ftd2xx.dll"),
 * simulating one DCM card ("MiveViaUSB Card v2") as DCMlib_3_51.DCMClass_3_51 talks to it.
 * Only the FT_* calls that class makes are here, in the forms it declares (handles are UInt32).
 * Frames are 0xAA, payload length, command, CRC-8 (reflected 0x8C, from 0), payload. The card
 * drops a frame whose header, length or CRC is wrong (the library then times out), acknowledges
 * the commands it knows with a bare frame echoing the command byte, and answers any other one
 * with FunctionNotSupported (2).
 * Environment: FTD2XX_NO_CARD=1 means no card is attached (open fails with FT_DEVICE_NOT_FOUND).
 * Build: gcc -shared -fPIC -o libftd2xx.so stubs/ftd2xx/ftd2xx.c
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

#define FT_OK 0
#define FT_INVALID_HANDLE 1
#define FT_DEVICE_NOT_FOUND 2
#define FT_INVALID_PARAMETER 6
#define FT_OPEN_BY_DESCRIPTION 2

#define CARD_DESC "MiveViaUSB Card v2"
#define CARD_HANDLE 1
#define CARD_COM_PORT 3

/* commands the card acknowledges: ConnectionTest, UpdateFirmware, UpdateRotaryFirmwareSerial/Rf */
static const uint8_t known[] = { 15, 73, 74, 75 };

static int opened;
static uint8_t rx[64];  /* reply bytes waiting for FT_Read */
static uint32_t rx_len;

static uint8_t crc8(uint8_t crc, uint8_t data)
{
    int i;
    crc ^= data;
    for (i = 0; i < 8; i++)
        crc = (crc & 1) ? (uint8_t)((crc >> 1) ^ 0x8c) : (uint8_t)(crc >> 1);
    return crc;
}

static int bad(uint32_t h) { return !opened || h != CARD_HANDLE; }

uint32_t FT_OpenEx(void *arg, uint32_t flags, uint32_t *handle)
{
    const char *nocard = getenv("FTD2XX_NO_CARD");
    if (nocard && *nocard && strcmp(nocard, "0") != 0)
        return FT_DEVICE_NOT_FOUND;
    /* the caller passes the description bytes without a terminating zero */
    if (flags != FT_OPEN_BY_DESCRIPTION || memcmp(arg, CARD_DESC, strlen(CARD_DESC)) != 0)
        return FT_DEVICE_NOT_FOUND;
    opened = 1;
    rx_len = 0;
    *handle = CARD_HANDLE;
    return FT_OK;
}

uint32_t FT_Close(uint32_t h)
{
    if (bad(h)) return FT_INVALID_HANDLE;
    opened = 0;
    return FT_OK;
}

uint32_t FT_Write(uint32_t h, uint8_t *buf, uint32_t n, uint32_t *written)
{
    uint8_t crc, cmd;
    uint32_t i;
    if (bad(h)) return FT_INVALID_HANDLE;
    *written = n;
    if (n < 4 || buf[0] != 0xAA || buf[1] != n - 4) return FT_OK;
    crc = crc8(crc8(crc8(0, buf[0]), buf[1]), buf[2]);
    for (i = 4; i < n; i++) crc = crc8(crc, buf[i]);
    if (crc != buf[3]) return FT_OK;
    cmd = 2;
    for (i = 0; i < sizeof known; i++)
        if (known[i] == buf[2]) cmd = buf[2];
    rx[0] = 0xAA;
    rx[1] = 0;
    rx[2] = cmd;
    rx[3] = crc8(crc8(crc8(0, rx[0]), rx[1]), rx[2]);
    rx_len = 4;
    return FT_OK;
}

/* returns at once with what is queued, as a read timing out would */
uint32_t FT_Read(uint32_t h, uint8_t *buf, uint32_t n, uint32_t *got)
{
    if (bad(h)) return FT_INVALID_HANDLE;
    if (n > rx_len) n = rx_len;
    memcpy(buf, rx, n);
    memmove(rx, rx + n, rx_len - n);
    rx_len -= n;
    *got = n;
    return FT_OK;
}

uint32_t FT_GetStatus(uint32_t h, uint32_t *rxq, uint32_t *txq, uint32_t *events)
{
    if (bad(h)) return FT_INVALID_HANDLE;
    *rxq = rx_len;
    *txq = 0;
    *events = 0;
    return FT_OK;
}

uint32_t FT_Purge(uint32_t h, uint32_t mask)
{
    if (bad(h)) return FT_INVALID_HANDLE;
    if (mask & 1) rx_len = 0;
    return FT_OK;
}

uint32_t FT_GetComPortNumber(uint32_t h, int16_t *port)
{
    if (bad(h)) return FT_INVALID_HANDLE;
    *port = CARD_COM_PORT;
    return FT_OK;
}

/* port settings: the simulated line needs none of them */
uint32_t FT_ResetDevice(uint32_t h) { if (bad(h)) return FT_INVALID_HANDLE; rx_len = 0; return FT_OK; }
uint32_t FT_SetUSBParameters(uint32_t h, uint32_t in, uint32_t out) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetLatencyTimer(uint32_t h, uint8_t t) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetBaudRate(uint32_t h, uint32_t baud) { return bad(h) ? FT_INVALID_HANDLE : baud ? FT_OK : FT_INVALID_PARAMETER; }
uint32_t FT_SetDataCharacteristics(uint32_t h, uint8_t bits, uint8_t stop, uint8_t parity) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetTimeouts(uint32_t h, uint32_t rd, uint32_t wr) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetFlowControl(uint32_t h, uint16_t flow, uint8_t xon, uint8_t xoff) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetChars(uint32_t h, uint8_t ev, uint8_t even, uint8_t er, uint8_t eren) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }
uint32_t FT_SetResetPipeRetryCount(uint32_t h, uint32_t count) { return bad(h) ? FT_INVALID_HANDLE : FT_OK; }

/* driver-level calls: this stand-in is version 1.0.0 and has nothing to reload */
uint32_t FT_GetLibraryVersion(uint32_t *version) { *version = 0x00010000; return FT_OK; }
uint32_t FT_Reload(uint16_t vid, uint16_t pid) { return FT_OK; }
