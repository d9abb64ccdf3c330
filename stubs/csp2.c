/*
 * STAND-IN for csp2.dll, the Windows driver of the CS1504 keychain scanner: only the functions
 * that CS1504.vb and Opticon.vb call. There is no scanner here; a plain text file, named by the
 * environment variable CS1504_SCANNER, plays it:
 *
 *   port=3                               the COM port it is attached to (COM3)
 *   id=00A1B2C3                          its device id
 *   clock=2026-12-14 10:30:00            written by csp2SetTime
 *   4006381333931,2026-12-01 09:15:00    each stored barcode with its scan date and time
 *
 * No variable or no file: no scanner is attached. Built with gcc into a library named csp2.dll.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define STATUS_OK 0
#define COMMUNICATIONS_ERROR -1
#define BAD_PARAM -2
#define MAX_CODES 1000
#define MAX_LINE 256

static int port_open;                  /* set while csp2Init has the scanner's port open */
static int port;                       /* the scanner's COM port, 1-based */
static char device_id[MAX_LINE];
static char clock_set[MAX_LINE];
static char codes[MAX_CODES][MAX_LINE];
static int count;

/* Reads the scanner's file; -1 when no scanner is attached. */
static int load(void)
{
    const char *path = getenv("CS1504_SCANNER");
    char line[MAX_LINE];
    FILE *file;

    if (path == NULL || (file = fopen(path, "r")) == NULL)
        return -1;
    port = count = 0;
    device_id[0] = clock_set[0] = '\0';
    while (fgets(line, sizeof line, file) != NULL) {
        line[strcspn(line, "\r\n")] = '\0';
        if (strncmp(line, "port=", 5) == 0)
            port = atoi(line + 5);
        else if (strncmp(line, "id=", 3) == 0)
            snprintf(device_id, sizeof device_id, "%s", line + 3);
        else if (strncmp(line, "clock=", 6) == 0)
            snprintf(clock_set, sizeof clock_set, "%s", line + 6);
        else if (line[0] != '\0' && count < MAX_CODES)
            snprintf(codes[count++], MAX_LINE, "%s", line);
    }
    fclose(file);
    return 0;
}

static int save(void)
{
    FILE *file = fopen(getenv("CS1504_SCANNER"), "w");
    int i;

    if (file == NULL)
        return COMMUNICATIONS_ERROR;
    fprintf(file, "port=%d\nid=%s\n", port, device_id);
    if (clock_set[0] != '\0')
        fprintf(file, "clock=%s\n", clock_set);
    for (i = 0; i < count; i++)
        fprintf(file, "%s\n", codes[i]);
    fclose(file);
    return STATUS_OK;
}

/* nComPort is 0-based: COM1 = 0. */
int csp2Init(int nComPort)
{
    port_open = load() == 0 && nComPort == port - 1;
    return port_open ? STATUS_OK : COMMUNICATIONS_ERROR;
}

int csp2Restore(void)
{
    port_open = 0;
    return STATUS_OK;
}

/* The number of stored barcodes. */
int csp2ReadData(void)
{
    return port_open ? count : COMMUNICATIONS_ERROR;
}

/*
 * A packet: its length, a code type byte, the barcode's characters, then the scan time in four
 * bytes, most significant first: six bits of year since 2000, four of month, five of day, five of
 * hour, six of minute and six of second.
 */
int csp2GetPacket(unsigned char *stPacketData, int lgBarcodeNumber, int maxLength)
{
    int year, month, day, hour, minute, second, length;
    unsigned long stamp;
    char *time;

    if (!port_open)
        return COMMUNICATIONS_ERROR;
    if (lgBarcodeNumber < 0 || lgBarcodeNumber >= count)
        return BAD_PARAM;
    time = strrchr(codes[lgBarcodeNumber], ',');
    if (time == NULL || sscanf(time + 1, "%d-%d-%d %d:%d:%d", &year, &month, &day, &hour, &minute, &second) != 6)
        return BAD_PARAM;
    length = (int)(time - codes[lgBarcodeNumber]);
    if (length + 6 > maxLength)
        return BAD_PARAM;
    stamp = (unsigned long)(year - 2000) << 26 | (unsigned long)month << 22 | (unsigned long)day << 17
            | (unsigned long)hour << 12 | (unsigned long)minute << 6 | (unsigned long)second;
    stPacketData[0] = (unsigned char)(length + 6);
    stPacketData[1] = 0;
    memcpy(stPacketData + 2, codes[lgBarcodeNumber], length);
    stPacketData[length + 2] = (unsigned char)(stamp >> 24);
    stPacketData[length + 3] = (unsigned char)(stamp >> 16);
    stPacketData[length + 4] = (unsigned char)(stamp >> 8);
    stPacketData[length + 5] = (unsigned char)stamp;
    return length + 6;
}

/* Writes a packet's four time bytes as "yyyy-MM-dd HH:mm:ss": 19 characters and the end mark. */
int csp2TimeStamp2Str(unsigned char *Stamp, char *value, int nMaxLength)
{
    unsigned long stamp = (unsigned long)Stamp[0] << 24 | (unsigned long)Stamp[1] << 16
                          | (unsigned long)Stamp[2] << 8 | Stamp[3];

    if (nMaxLength < 20)
        return BAD_PARAM;
    snprintf(value, 20, "%04lu-%02lu-%02lu %02lu:%02lu:%02lu", 2000 + (stamp >> 26), stamp >> 22 & 15,
             stamp >> 17 & 31, stamp >> 12 & 31, stamp >> 6 & 63, stamp & 63);
    return STATUS_OK;
}

int csp2ClearData(void)
{
    if (!port_open)
        return COMMUNICATIONS_ERROR;
    count = 0;
    return save();
}

/* aTimeBuf: seconds, minutes, hours, day, month and the year's last two digits. */
int csp2SetTime(unsigned char *aTimeBuf)
{
    if (!port_open)
        return COMMUNICATIONS_ERROR;
    if (aTimeBuf[0] > 59 || aTimeBuf[1] > 59 || aTimeBuf[2] > 23 || aTimeBuf[3] < 1 || aTimeBuf[3] > 31
        || aTimeBuf[4] < 1 || aTimeBuf[4] > 12 || aTimeBuf[5] > 99)
        return BAD_PARAM;
    snprintf(clock_set, sizeof clock_set, "20%02d-%02d-%02d %02d:%02d:%02d", aTimeBuf[5], aTimeBuf[4],
             aTimeBuf[3], aTimeBuf[2], aTimeBuf[1], aTimeBuf[0]);
    return save();
}

/* Copies the device id with its end mark; returns its length. */
int csp2GetDeviceId(char *szDeviceId, int nMaxLength)
{
    int length = (int)strlen(device_id);

    if (!port_open)
        return COMMUNICATIONS_ERROR;
    if (length >= nMaxLength)
        return BAD_PARAM;
    memcpy(szDeviceId, device_id, length + 1);
    return length;
}
