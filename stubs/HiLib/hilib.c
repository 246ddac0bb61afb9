/*
 * Stand-in for HiLib.dll (vendor helper library) used by 014 MainObject: H2300.vb declares
 * Conv4ByteEndian(ByRef Single) As Integer with the entry name "GetLong". It returns the four bytes
 * of the Single swapped end for end (big-endian 2300 layout <-> PC layout) as an Integer.
 * InitStructLowpower(l, ModuleType) fills a new 230x low-power block (Module230x.Class2300LowPower,
 * marshalled in field order) with the module's defaults: its comment, no alarm limits, scaling
 * A=1 B=0 and channel comments CH1/CH2 (DLLDeclare.InitStruct, called when a 230x module is made).
 * ftosi(Value, Meas, Unit, FullKeta) writes a value as FullKeta significant digits with an SI prefix
 * (p n u m - k M G T) in Unit, as the monitor windows show a channel in automatic digits (DgtNum < 0).
 * The other HiLib entries named in DLLDeclare.vb are declared there but not called.
 */
#include <stdint.h>
#include <string.h>
#include <stdio.h>

int32_t GetLong(float *v)
{
    uint32_t u;
    memcpy(&u, v, 4);
    u = (u >> 24) | ((u >> 8) & 0x0000FF00u) | ((u << 8) & 0x00FF0000u) | (u << 24);
    int32_t r;
    memcpy(&r, &u, 4);
    return r;
}

/* Field order and sizes of Module230x.Class2300LowPower (two channels). */
typedef struct { float Lo, Hi; } alarm_t;
typedef struct { float A, B; } scale_t;
typedef struct {
    char Comment[44];
    alarm_t Alarm[2];
    uint8_t alarm_mode[2], alarm_out, moni_mode;
    scale_t Scale[2];
    uint8_t scale_exp[2], ch_not_use[2];
    char Unit[2][24];
    char ChComment[2][44];
    uint8_t pt_type[2], tc_type[2], m_filter[2], m_range[2], alarm_filter[2], threshold[2];
} lowpower_t;

void InitStructLowpower(lowpower_t *l, uint8_t ModuleType)
{
    static const char *comment[] = {"2301 HUMIDITY MODULE", "2302 Pt MODULE", "2303 TC MODULE",
                                    "2304 PULSE MODULE", "2305 INSTRUMENTATION MODULE"};
    memset(l, 0, sizeof *l);
    if (ModuleType < 5) strcpy(l->Comment, comment[ModuleType]);
    for (int ch = 0; ch < 2; ch++) {
        l->Alarm[ch].Lo = -3.4E+38f;
        l->Alarm[ch].Hi = 3.4E+38f;
        l->Scale[ch].A = 1.0f;
        snprintf(l->ChComment[ch], sizeof l->ChComment[ch], "CH%d", ch + 1);
    }
}

void ftosi(float Value, char *Meas, char *Unit, int32_t FullKeta)
{
    static const char *prefix[] = {"p", "n", "u", "m", "", "k", "M", "G", "T"};
    double m = Value, a, lim;
    int e = 0, digits = 1, dec;
    if (FullKeta < 1) FullKeta = 1;
    /* Scale by thousands into [1, 1000) within the prefixes p..T. */
    while (m != 0.0 && (m >= 1000.0 || m <= -1000.0) && e < 4) { m /= 1000.0; e++; }
    while (m != 0.0 && m > -1.0 && m < 1.0 && e > -4) { m *= 1000.0; e--; }
    for (a = m < 0 ? -m : m; a >= 10.0; a /= 10.0) digits++;
    dec = FullKeta > digits ? FullKeta - digits : 0;
    /* Rounding may carry into the next thousand (999.996 -> 1000.0): step up one prefix. */
    for (lim = 0.5, a = 0; a < dec; a++) lim /= 10.0;
    if (e < 4 && (m >= 1000.0 - lim || m <= -1000.0 + lim)) { m /= 1000.0; e++; dec = FullKeta - 1; }
    sprintf(Meas, "%.*f", dec, m);
    strcpy(Unit, prefix[e + 4]);
}
