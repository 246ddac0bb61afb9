/*
 * Stand-in for HiLib.dll (vendor helper library) used by 014 MainObject: H2300.vb declares
 * Conv4ByteEndian(ByRef Single) As Integer with the entry name "GetLong". It returns the four bytes
 * of the Single swapped end for end (big-endian 2300 layout <-> PC layout) as an Integer.
 * The other HiLib entries named in DLLDeclare.vb are declared there but not called.
 */
#include <stdint.h>
#include <string.h>

int32_t GetLong(float *v)
{
    uint32_t u;
    memcpy(&u, v, 4);
    u = (u >> 24) | ((u >> 8) & 0x0000FF00u) | ((u << 8) & 0x00FF0000u) | (u << 24);
    int32_t r;
    memcpy(&r, &u, 4);
    return r;
}
