/* Stand-in for the vendor's Windows waveform DLL MG37WP03.dll, which turns an IQ pattern into
 * MG3700 waveform files. Built to libMG37WP03.so (MG37WP03.targets); the program's App.config
 * maps the DLL's decorated entry ?makewvfile@@YAHQAD0@Z to makewvfile here (Mono dllentry).
 *
 * makewvfile(paramFile, binaryFile) reads the parameter file that MG3700.WriteFile writes
 * (key=value lines: package, pattern, samplerate in samples/s, samples, interval in ms) and the
 * binary IQ file (interleaved 16-bit signed little-endian I and Q, `samples` pairs), and writes
 * beside the parameter file:
 *   <pattern>.wvd  the IQ pairs in the same layout, followed by zero pairs up to one interval
 *                  (interval x samplerate) when the packet is shorter;
 *   <pattern>.wvi  key=value text: package, pattern, samplerate, samples (pairs in the .wvd),
 *                  packetsamples, interval, checksum (sum of the .wvd's 16-bit words, hex).
 * Returns 0 on success, 1 when the parameter file is unreadable or lacks a value, 2 when the
 * binary file is not `samples` pairs long, 3 when an output file cannot be written.
 */
#include <locale.h>
#include <math.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static int convert(const char *paramFile, const char *binaryFile)
{
    char line[512], package[256] = "", pattern[256] = "", path[4096];
    double rate = 0, interval = -1;
    long samples = -1, total, i;
    unsigned int checksum = 0;
    short *iq;
    int ok;
    FILE *f = fopen(paramFile, "r");

    if (!f) return 1;
    while (fgets(line, sizeof line, f)) {
        char *value = strchr(line, '=');
        if (!value) continue;
        *value++ = 0;
        value[strcspn(value, "\r\n")] = 0;
        if (!strcmp(line, "package")) snprintf(package, sizeof package, "%s", value);
        else if (!strcmp(line, "pattern")) snprintf(pattern, sizeof pattern, "%s", value);
        else if (!strcmp(line, "samplerate")) rate = strtod(value, NULL);
        else if (!strcmp(line, "samples")) samples = strtol(value, NULL, 10);
        else if (!strcmp(line, "interval")) interval = strtod(value, NULL);
    }
    fclose(f);
    if (!*package || !*pattern || rate <= 0 || samples < 0 || interval < 0) return 1;

    total = lround(interval * rate / 1000.0);
    if (total < samples) total = samples;
    iq = calloc(2 * total + 2, sizeof *iq);
    f = fopen(binaryFile, "rb");
    ok = iq && f && fread(iq, 4, samples, f) == (size_t)samples && fgetc(f) == EOF;
    if (f) fclose(f);
    if (!ok) { free(iq); return 2; }

    const char *slash = strrchr(paramFile, '/');
    int dirLength = slash ? (int)(slash - paramFile + 1) : 0;
    for (i = 0; i < 2 * total; i++) checksum += (unsigned short)iq[i];
    snprintf(path, sizeof path, "%.*s%s.wvd", dirLength, paramFile, pattern);
    f = fopen(path, "wb");
    ok = f && fwrite(iq, 4, total, f) == (size_t)total;
    if (f && fclose(f)) ok = 0;
    free(iq);
    if (!ok) return 3;

    snprintf(path, sizeof path, "%.*s%s.wvi", dirLength, paramFile, pattern);
    f = fopen(path, "w");
    if (!f) return 3;
    fprintf(f, "package=%s\npattern=%s\nsamplerate=%.15g\nsamples=%ld\npacketsamples=%ld\n"
               "interval=%.15g\nchecksum=%08X\n", package, pattern, rate, total, samples, interval, checksum);
    return fclose(f) ? 3 : 0;
}

int makewvfile(char *paramFile, char *binaryFile)
{
    /* Numbers in both files use a '.' whatever locale the host process has set. */
    locale_t c = newlocale(LC_NUMERIC_MASK, "C", (locale_t)0), previous = uselocale(c);
    int result = convert(paramFile, binaryFile);
    uselocale(previous);
    freelocale(c);
    return result;
}
