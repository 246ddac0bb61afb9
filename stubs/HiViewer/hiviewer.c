/*
 * Stand-in for HiViewer.dll, the vendor's native CSV reader used by 009 (Brilavel.SmartSite.Data):
 *   CsvRead  (ClassDataReader2300.DLLCsvRead) reads one day's record CSV of a module into arrays,
 *   AtoF/AtoI (ClassDataReaderCSV) turn a zero-terminated text field into a number.
 * Built as libHiViewer.so (NativeStub item), which Mono loads for "HiViewer.dll".
 *
 * Record file: HeaderLineCount header lines, then one line per record: "HH:mm:ss,v1,v2,...".
 * A record with a missing or non-numeric field gets NaN for that channel.
 * Dates are OLE automation dates (days since 1899-12-30), as .NET passes a Date.
 */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <math.h>
#include <locale.h>

static locale_t c_locale(void)
{
    static locale_t loc = (locale_t)0;
    if (loc == (locale_t)0)
        loc = newlocale(LC_NUMERIC_MASK, "C", (locale_t)0);
    return loc;
}

/* Text to float; a field that holds no number gives NaN. */
static float to_float(const char *s, int *ok)
{
    char *end;
    double v;
    while (*s == ' ' || *s == '\t' || *s == '"')
        s++;
    v = strtod_l(s, &end, c_locale());
    *ok = (end != s);
    return *ok ? (float)v : NAN;
}

float AtoF(const char *buf)
{
    int ok;
    float v = to_float(buf, &ok);
    return ok ? v : 0.0f;
}

int AtoI(const char *buf)
{
    return (int)strtol(buf, NULL, 10);
}

/* The path as given, or with '\' turned into '/' (paths are built Windows style). */
static FILE *open_file(const char *name)
{
    FILE *fp = fopen(name, "rb");
    if (fp == NULL) {
        char *p, *copy = strdup(name);
        if (copy == NULL)
            return NULL;
        for (p = copy; *p; p++)
            if (*p == '\\')
                *p = '/';
        fp = fopen(copy, "rb");
        free(copy);
    }
    return fp;
}

/*
 * Reads the records of FileName (date FileDate) into DataDate[i], DataX[i] (seconds from 0:00)
 * and DataY[ch * ArraySize + i] for i from StartIndex up to ArraySize - 1, MemberCount channels.
 * OptSkip0Hour drops the 0:00:00 record; OptOnly0Hour reads only that record.
 * *pReadCount gets the number of records stored. Returns 0, or -1 when the file cannot be read.
 */
int CsvRead(int *pReadCount, const char *FileName, int MemberCount, int HeaderLineCount,
            double FileDate, int StartIndex, int ArraySize, double *DataDate, int *DataX,
            float *DataY, int OptSkip0Hour, int OptOnly0Hour)
{
    char line[65536];
    int n = 0, skip = HeaderLineCount;
    double day = floor(FileDate);
    FILE *fp;

    *pReadCount = 0;
    fp = open_file(FileName);
    if (fp == NULL)
        return -1;

    while (fgets(line, sizeof line, fp) != NULL) {
        int h, m, s, ch, idx;
        char *p;
        if (skip > 0) {
            skip--;
            continue;
        }
        if (sscanf(line, "%d:%d:%d", &h, &m, &s) != 3)
            continue;
        if (h == 0 && m == 0 && s == 0) {
            if (OptSkip0Hour)
                continue;
        } else if (OptOnly0Hour) {
            continue;
        }
        idx = StartIndex + n;
        if (idx >= ArraySize)
            break;
        DataX[idx] = h * 3600 + m * 60 + s;
        DataDate[idx] = day + DataX[idx] / 86400.0;
        p = strchr(line, ',');
        for (ch = 0; ch < MemberCount; ch++) {
            int ok = 0;
            float v = NAN;
            if (p != NULL) {
                p++;
                v = to_float(p, &ok);
                p = strchr(p, ',');
            }
            DataY[(size_t)ch * ArraySize + idx] = ok ? v : NAN;
        }
        n++;
        if (OptOnly0Hour)
            break;
    }
    fclose(fp);
    *pReadCount = n;
    return 0;
}
