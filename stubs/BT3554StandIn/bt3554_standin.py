#!/usr/bin/env python3
# Stand-in for the BT3554 battery tester on its USB virtual COM port: a pseudo-terminal whose
# slave is linked at the path given, answering the commands of 012 PBattery (ImportMemory,
# DeleteMemory, SetClock, ImportThresh). Its memory, clock and threshold tables are a JSON state
# file that it reads at start and writes back after each change (values as the device's codes, as 012 decodes them):
#   {"serial": "...", "version": "V1.00", "clock": "",
#    "memory": {"A": [{"date": "2024-05-01", "time": "10:20:30", "r_range": 0, "r": 1234,
#                      "v_range": 0, "v": 13800, "t": 700, "unit_t": 0, "judge": 1,
#                      "r_w": 1500, "r_f": 2000, "v_w": 3000}, ...], ...},
#    "thresholds": {"1": {"r_range": 0, "r_w": 1500, "r_f": 2000, "v_range": 0, "v_w": 3000}, ...}}
# Text replies end with CRLF; binary replies are the record bytes followed by CRLF.
# usage: bt3554_standin.py <link path> <state.json>
import json, os, pty, select, signal, sys, tty

UNITS = "ABCDEFGHJLNP"
link, state_path = sys.argv[1], sys.argv[2]
state = json.load(open(state_path))

def save():
    json.dump(state, open(state_path, "w"), indent=1)

def record(r):
    """One 16-byte memory record (bit layout the plug-in's ImportMemory.GetMemoryData reads)."""
    y, mo, d = (int(x) for x in r["date"].split("-"))
    h, mi, s = (int(x) for x in r["time"].split(":"))
    y -= 2016
    rr, rv, vr, vv, t = r["r_range"], r["r"], r["v_range"], r["v"], r["t"]
    w, f, vw = r.get("r_w", 0), r.get("r_f", 0), r.get("v_w", 0)
    b = [0] * 16
    b[0] = 0x80 | (y & 0x1F) << 2 | (mo >> 2) & 0x03
    b[1] = (mo & 0x03) << 6 | (d & 0x1F) << 1 | (h >> 4) & 0x01
    b[2] = (h & 0x0F) << 4 | (mi >> 2) & 0x0F
    b[3] = (mi & 0x03) << 6 | (s & 0x3F)
    b[4] = (rr & 0x03) << 6 | (rv >> 9) & 0x3F
    b[5] = (rv >> 1) & 0xFF
    b[6] = (rv & 0x01) << 7 | (vr & 0x03) << 5 | (vv >> 10) & 0x1F
    b[7] = (vv >> 2) & 0xFF
    b[8] = (vv & 0x03) << 6 | (t >> 5) & 0x3F
    b[9] = (t & 0x1F) << 3 | (r.get("unit_t", 0) & 1) << 2 | r.get("judge", 0) & 0x03
    b[10] = (w >> 7) & 0xFF
    b[11] = (w & 0x7F) << 1 | (f >> 14) & 0x01
    b[12] = (f >> 6) & 0xFF
    b[13] = (f & 0x3F) << 2 | (vw >> 12) & 0x03
    b[14] = (vw >> 4) & 0xFF
    b[15] = (vw & 0x0F) << 4
    return bytes(b)

def threshold(th):
    """One 6-byte threshold table entry (layout of ImportThresh.GetThreshData)."""
    rr, w, f, vr, vw = th["r_range"], th["r_w"], th["r_f"], th["v_range"], th["v_w"]
    return bytes([(rr & 3) << 6 | (w >> 9) & 0x3F, (w >> 1) & 0xFF, (w & 1) << 7 | (f >> 8) & 0x7F,
                  f & 0xFF, (vr & 3) << 6 | (vw >> 8) & 0x3F, vw & 0xFF])

def bitmap(used, size):
    b = bytearray(size)
    for n in used:
        b[(n - 1) // 8] |= 1 << ((n - 1) % 8)
    return bytes(b)

def answer(cmd):
    mem = state.setdefault("memory", {})
    ths = state.setdefault("thresholds", {})
    word, _, arg = cmd.partition(" ")
    word = word.upper()
    if word == "*IDN?":
        return "BRILAVEL,BT3554,%s,%s" % (state.get("serial", "000000000"), state.get("version", "V1.00"))
    if word == ":MEM:CHECK?":
        return ",".join("1" if mem.get(u) else "0" for u in UNITS)
    if word == ":MEM:UNIT:CHECK?":
        return bitmap(range(1, len(mem.get(arg.strip(), [])) + 1), 63)
    if word == ":MEM:DATA:BIN?":
        unit, n = arg.split(",")
        return record(mem[unit.strip()][int(n) - 1])
    if word == ":MEM:CLEAR":
        mem[arg.strip()] = []
        save()
        return "OK"
    if word == "TIME":
        state["clock"] = "%s-%s-%s %s:%s:%s" % tuple(x.strip() for x in arg.split(","))
        save()
        return "OK"
    if word == ":COMP:TABLE:CHECK?":
        return bitmap([int(k) for k in ths], 25)
    if word == ":COMP:DATA:BIN?":
        return threshold(ths[arg.strip()])
    if word in (":MEM:DATA:START", ":MEM:DATA:END", ":COMP:DATA:START", ":COMP:DATA:END"):
        return "OK"
    return "ERROR"

master, slave = pty.openpty()
tty.setraw(slave)
if os.path.lexists(link):
    os.remove(link)
os.symlink(os.ttyname(slave), link)
signal.signal(signal.SIGTERM, lambda *a: sys.exit(0))
print("BT3554 stand-in on", link, "->", os.ttyname(slave), flush=True)
buf = b""
try:
    while True:
        select.select([master], [], [])
        buf += os.read(master, 4096)
        while b"\r\n" in buf:
            line, buf = buf.split(b"\r\n", 1)
            try:
                reply = answer(line.decode("ascii").strip())
            except (KeyError, IndexError, ValueError):
                reply = "ERROR"
            os.write(master, (reply.encode("ascii") if isinstance(reply, str) else reply) + b"\r\n")
finally:
    if os.path.lexists(link):
        os.remove(link)
