/*
 * Stand-in for HiModbus.dll, the vendor's Modbus server used by 014 ClassModbuserver.vb.
 * No Modbus server is offered here: InitModbusDLL reports failure (0), so the server stays off,
 * as ClassModbuserver already handles; CloseModbusDLL has nothing to close.
 */
int InitModbusDLL(int RegFormatHiLo) { (void)RegFormatHiLo; return 0; }
void CloseModbusDLL(void) { }
