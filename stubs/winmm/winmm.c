/*
 * Stand-in for Windows' winmm.dll mciSendString, which is not here: there is no sound device, so
 * nothing is played. Mono loads it as libwinmm.so. It takes the MCI commands the program sends,
 * keeps each open alias, answers "status <alias> length" in milliseconds computed from the file
 * (WAV from its header, MP3 from its first MPEG frame header and its size), and writes each command
 * it takes to stderr.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_FILE_NOT_FOUND 275
#define MAX_ALIASES 16

struct device {
    char alias[64];
    long length_ms;
};

static struct device devices[MAX_ALIASES];

static unsigned long le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (unsigned long)p[3] << 24; }

static long wav_length(FILE *f)
{
    unsigned char hdr[12], chunk[8], fmt[16];
    unsigned long byte_rate = 0;
    if (fread(hdr, 1, 12, f) != 12 || memcmp(hdr, "RIFF", 4) || memcmp(hdr + 8, "WAVE", 4)) return 0;
    while (fread(chunk, 1, 8, f) == 8) {
        unsigned long size = le32(chunk + 4);
        if (!memcmp(chunk, "fmt ", 4) && size >= 16) {
            if (fread(fmt, 1, 16, f) != 16) return 0;
            byte_rate = le32(fmt + 8);
            size -= 16;
        } else if (!memcmp(chunk, "data", 4)) {
            return byte_rate ? (long)((unsigned long long)size * 1000 / byte_rate) : 0;
        }
        fseek(f, (long)(size + (size & 1)), SEEK_CUR);
    }
    return 0;
}

static long mp3_length(FILE *f)
{
    static const int rates[2][3][16] = {
        { /* MPEG-1: layer I, II, III */
          {0, 32, 64, 96, 128, 160, 192, 224, 256, 288, 320, 352, 384, 416, 448, 0},
          {0, 32, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 384, 0},
          {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 0} },
        { /* MPEG-2 and 2.5: layer I, II and III */
          {0, 32, 48, 56, 64, 80, 96, 112, 128, 144, 160, 176, 192, 224, 256, 0},
          {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160, 0},
          {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160, 0} } };
    unsigned char h[10], tag[3];
    long start = 0, end, pos;
    int c, prev = 0;

    fseek(f, 0, SEEK_END);
    end = ftell(f);
    if (end >= 128) {
        fseek(f, end - 128, SEEK_SET);
        if (fread(tag, 1, 3, f) == 3 && !memcmp(tag, "TAG", 3)) end -= 128;
    }
    fseek(f, 0, SEEK_SET);
    if (fread(h, 1, 10, f) == 10 && !memcmp(h, "ID3", 3))
        start = 10 + ((h[6] & 127) << 21 | (h[7] & 127) << 14 | (h[8] & 127) << 7 | (h[9] & 127)) + ((h[5] & 16) ? 10 : 0);
    fseek(f, start, SEEK_SET);
    for (pos = start; pos < end && (c = fgetc(f)) != EOF; pos++, prev = c) {
        if (prev == 0xFF && (c & 0xE0) == 0xE0) {
            int version = (c >> 3) & 3, layer = (c >> 1) & 3, b = fgetc(f);
            int kbps = (version == 1 || layer == 0 || b == EOF) ? 0 : rates[version == 3 ? 0 : 1][3 - layer][b >> 4];
            if (kbps) return (long)((long long)(end - pos + 1) * 8 / kbps);
            fseek(f, pos + 1, SEEK_SET);
        }
    }
    return 0;
}

static struct device *find(const char *alias)
{
    for (int i = 0; i < MAX_ALIASES; i++)
        if (devices[i].alias[0] && !strcmp(devices[i].alias, alias)) return &devices[i];
    return NULL;
}

static int open_device(const char *args)
{
    char path[4096], alias[64];
    const char *q = strchr(args, '"'), *q2 = q ? strchr(q + 1, '"') : NULL;
    struct device *d = NULL;
    FILE *f;
    size_t n;
    if (!q || !q2 || (size_t)(q2 - q - 1) >= sizeof path || sscanf(q2 + 1, " alias %63s", alias) != 1)
        return MCIERR_UNRECOGNIZED_COMMAND;
    n = (size_t)(q2 - q - 1);
    memcpy(path, q + 1, n);
    path[n] = 0;
    for (char *p = path; *p; p++) if (*p == '\\') *p = '/';
    if (!(f = fopen(path, "rb"))) return MCIERR_FILE_NOT_FOUND;
    for (int i = 0; i < MAX_ALIASES && !d; i++) if (!devices[i].alias[0]) d = &devices[i];
    if (!d || find(alias)) { fclose(f); return MCIERR_INVALID_DEVICE_NAME; }
    n = strlen(path);
    d->length_ms = (n > 4 && !strcasecmp(path + n - 4, ".mp3")) ? mp3_length(f) : wav_length(f);
    fclose(f);
    strcpy(d->alias, alias);
    return 0;
}

int mciSendString(const char *command, char *buffer, int buffer_size, void *callback)
{
    char verb[16], alias[64], what[16];
    struct device *d;
    (void)callback;
    fprintf(stderr, "winmm stand-in: %s\n", command);
    if (buffer && buffer_size > 0) buffer[0] = 0;
    if (sscanf(command, "%15s", verb) != 1) return MCIERR_UNRECOGNIZED_COMMAND;
    if (!strcmp(verb, "open")) return open_device(command + 4);
    if (sscanf(command, "%*s %63s", alias) != 1 || !(d = find(alias))) return MCIERR_INVALID_DEVICE_NAME;
    if (!strcmp(verb, "status") && sscanf(command, "%*s %*s %15s", what) == 1 && !strcmp(what, "length")) {
        if (buffer && buffer_size > 0) snprintf(buffer, (size_t)buffer_size, "%ld", d->length_ms);
    } else if (!strcmp(verb, "close")) d->alias[0] = 0;
    else if (strcmp(verb, "play") && strcmp(verb, "pause") && strcmp(verb, "resume") && strcmp(verb, "stop"))
        return MCIERR_UNRECOGNIZED_COMMAND;
    return 0;
}
