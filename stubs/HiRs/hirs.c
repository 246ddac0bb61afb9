/*
 * Stand-in for HiRs.dll, the vendor's device communication driver (serial / LAN / UDP to the
 * 2300-series loggers), used by 014 MainObject CommDriver.vb through Declare ... Lib "HiRs.dll".
 * No device can be reached here: the stand-in keeps the table of entered com modules the way the
 * driver does and answers every packet as an absent device does (the request times out and nothing
 * is received). Status codes are CommDriver's: 0 error, 1 OK, 2 timeout, 4 not open.
 */
#include <string.h>
#include <unistd.h>

#define MAX_MAC 128
#define COMM_ERROR 0
#define COMM_OK 1
#define COMM_TIMEOUT 2
#define COMM_NOT_OPEN 4

typedef struct { int FirstTimeOut; int OtherTimeOut; int TryCount; } TIMEOUT;

static int initialized;
static int entered[MAX_MAC];          /* 0 none, 1 serial/TCP, 2 UDP */
static int packetAppSizeMode[MAX_MAC];
static int stats[MAX_MAC][11];        /* per module: sends, timeouts, ... (FormCommStat shows 11) */
static int retryOnConnectError, everyDisconnect, udpDriver;

static int valid(short id) { return id >= 0 && id < MAX_MAC; }

void InitDLL(void) { initialized = 1; memset(entered, 0, sizeof entered); }
void EndDLL(void) { initialized = 0; memset(entered, 0, sizeof entered); udpDriver = 0; }

int EntryCommModule(short MacID, short SendMacID, short CommDevice, int PortNo, const char *Server)
{
    (void)SendMacID; (void)CommDevice; (void)PortNo; (void)Server;
    if (!initialized || !valid(MacID)) return COMM_ERROR;
    entered[MacID] = 1;
    return COMM_OK;
}

int EntryCommModuleUDP(short MacID, short SendMacID, int PortNo, const char *Server)
{
    (void)SendMacID; (void)PortNo; (void)Server;
    if (!initialized || !valid(MacID)) return COMM_ERROR;
    entered[MacID] = 2;
    return COMM_OK;
}

/* The device does not answer: wait out the first timeout (capped) and report a timeout. */
static int absent_device(short MacID, const TIMEOUT *Tmo)
{
    if (!valid(MacID) || !entered[MacID]) return COMM_NOT_OPEN;
    stats[MacID][0]++;
    stats[MacID][1]++;
    int ms = Tmo ? Tmo->FirstTimeOut : 0;
    if (ms > 2000) ms = 2000;
    if (ms > 0) usleep((useconds_t)ms * 1000);
    return COMM_TIMEOUT;
}

int VBCommPacket(short MacID, unsigned char *SendBuf, int SendSize, unsigned char Command,
                 TIMEOUT *Tmo, unsigned char *RecvBuf, int *RecvSize)
{
    (void)SendBuf; (void)SendSize; (void)Command; (void)RecvBuf;
    if (RecvSize) *RecvSize = 0;
    return absent_device(MacID, Tmo);
}

int VBSendPacketEx(short MacID, unsigned char *SendBuf, int SendSize, unsigned char Command,
                   int Lparam, int Mparam, TIMEOUT *Tmo)
{
    (void)SendBuf; (void)SendSize; (void)Command; (void)Lparam; (void)Mparam;
    return absent_device(MacID, Tmo);
}

int Set1PacketAppSizeMode(short MacID, int Mode)
{
    if (!valid(MacID) || !entered[MacID]) return COMM_ERROR;
    packetAppSizeMode[MacID] = Mode;
    return COMM_OK;
}

void SetRetryOnConnectError(int OnOff) { retryOnConnectError = OnOff; }
void SetEveryDisconnect(int fDisconnect) { everyDisconnect = fDisconnect; }

int CreateUDPDriver(void) { udpDriver = initialized; return udpDriver ? 1 : 0; }
void DeleteUDPDriver(void) { udpDriver = 0; }

/* A broadcast search finds no LAN module; setting parameters gets no answer. */
int GetLanParameterClass(short MacID, void *LanParam, short MaxCount) { (void)MacID; (void)LanParam; (void)MaxCount; return 0; }
int SetLanParameterClass(short MacID, void *LanParam) { (void)LanParam; return (valid(MacID) && entered[MacID]) ? COMM_TIMEOUT : COMM_NOT_OPEN; }
void SetLanModuleReBoot(short MacID) { (void)MacID; }

void GetCommStatistics(short MacID, int *pShort10Array)
{
    if (!valid(MacID) || !pShort10Array) return;
    memcpy(pShort10Array, stats[MacID], sizeof stats[MacID]);
}
void ResetCommStatistics(short MacID) { if (valid(MacID)) memset(stats[MacID], 0, sizeof stats[MacID]); }
