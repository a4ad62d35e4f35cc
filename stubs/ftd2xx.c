/* Stand-in for the chip maker's D2XX driver (libftd2xx.so) and a USB chip, for machines that have
 * neither. Only the calls that src/FTD2XX.vb declares. The devices and the pin levels are read afresh
 * on each call from the text file that FTD2XX_STUB names: one device a line, "SERIAL DESCRIPTION",
 * and one line "pins N". When FTD2XX_STUB_LOG names a file, each call is appended to it as a line. */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FT_OK 0
#define FT_INVALID_HANDLE 1
#define FT_DEVICE_NOT_FOUND 2
#define FT_IO_ERROR 4
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define FT_OPEN_BY_SERIAL_NUMBER 1
#define FT_OPEN_BY_DESCRIPTION 2
#define MAX_DEVICES 64

typedef struct { char serial[16], description[64]; } device;
typedef struct { int open; } chip;

static chip chips[MAX_DEVICES];

/* Reads the file into devices (up to MAX_DEVICES) and *pins; returns the number of devices. */
static int load(device *devices, unsigned char *pins)
{
    const char *path = getenv("FTD2XX_STUB");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[256];
    int count = 0;
    unsigned value;
    *pins = 0;
    if (!f) return 0;
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (sscanf(line, "pins %u", &value) == 1) { *pins = (unsigned char)value; continue; }
        char *space = strchr(line, ' ');
        if (!line[0] || count == MAX_DEVICES) continue;
        if (space) *space = 0;
        snprintf(devices[count].serial, sizeof devices[count].serial, "%.15s", line);
        snprintf(devices[count].description, sizeof devices[count].description, "%.63s", space ? space + 1 : "");
        count++;
    }
    fclose(f);
    return count;
}

static int logged(int status, const char *format, ...)
{
    const char *path = getenv("FTD2XX_STUB_LOG");
    FILE *f = path ? fopen(path, "a") : NULL;
    va_list args;
    if (!f) return status;
    va_start(args, format);
    vfprintf(f, format, args);
    va_end(args);
    fprintf(f, " -> %d\n", status);
    fclose(f);
    return status;
}

static chip *opened(void *handle)
{
    chip *c = handle;
    return c >= chips && c < chips + MAX_DEVICES && c->open ? c : NULL;
}

int FT_ListDevices(void *arg1, void *arg2, unsigned flags)
{
    device devices[MAX_DEVICES];
    unsigned char pins;
    int count = load(devices, &pins);
    int index = (int)(intptr_t)arg1, which = flags & 3;
    if (flags & FT_LIST_NUMBER_ONLY) {
        *(unsigned *)arg1 = count;
        return logged(FT_OK, "FT_ListDevices count=%d", count);
    }
    if (!(flags & FT_LIST_BY_INDEX) || index < 0 || index >= count
        || (which != FT_OPEN_BY_SERIAL_NUMBER && which != FT_OPEN_BY_DESCRIPTION))
        return logged(FT_DEVICE_NOT_FOUND, "FT_ListDevices index=%d flags=0x%x", index, flags);
    strcpy(arg2, which == FT_OPEN_BY_SERIAL_NUMBER ? devices[index].serial : devices[index].description);
    return logged(FT_OK, "FT_ListDevices index=%d flags=0x%x \"%s\"", index, flags, (char *)arg2);
}

int FT_Open(int index, void **handle)
{
    device devices[MAX_DEVICES];
    unsigned char pins;
    if (index < 0 || index >= load(devices, &pins))
        return logged(FT_DEVICE_NOT_FOUND, "FT_Open index=%d", index);
    chips[index].open = 1;
    *handle = &chips[index];
    return logged(FT_OK, "FT_Open index=%d handle=%p", index, *handle);
}

int FT_Purge(void *handle, unsigned mask)
{
    return logged(opened(handle) ? FT_OK : FT_INVALID_HANDLE, "FT_Purge handle=%p mask=%u", handle, mask);
}

int FT_SetBitMode(void *handle, unsigned char mask, unsigned char mode)
{
    return logged(opened(handle) ? FT_OK : FT_INVALID_HANDLE, "FT_SetBitMode handle=%p mask=%u mode=%u", handle, mask, mode);
}

int FT_Close(void *handle)
{
    chip *c = opened(handle);
    if (c) c->open = 0;
    return logged(c ? FT_OK : FT_INVALID_HANDLE, "FT_Close handle=%p", handle);
}

/* A device that has left the file since it was opened is unplugged: its reads fail. */
int FT_GetBitMode(void *handle, unsigned char *pins)
{
    device devices[MAX_DEVICES];
    chip *c = opened(handle);
    if (!c) return logged(FT_INVALID_HANDLE, "FT_GetBitMode handle=%p", handle);
    if (c - chips >= load(devices, pins)) return logged(FT_IO_ERROR, "FT_GetBitMode handle=%p", handle);
    return logged(FT_OK, "FT_GetBitMode handle=%p pins=%u", handle, *pins);
}
