#!/usr/bin/env python3
"""Stand-in for the transponder decoder (the serial device Race's CDecoder reads).

Speaks, on one side of a pty pair (socat; Race opens the other side), the lines CDecoder reads
and writes. Every line the decoder sends is SOH (0x01), a record type, tab-separated fields, CR LF:
  #  status, every second (the heartbeat):   SOH "#" TAB id TAB seq TAB noise
  $  time, in answer to Race's "?" request:  SOH "$" TAB id TAB seq TAB 10 TAB time
  @  passing:     SOH "@" TAB id TAB seq TAB transponder TAB time TAB hits TAB strength
Race sends (CDecoder.SendGetTimeCmd): SOH "?;" id ";0;10;" CR LF.
time is the decoder clock: seconds since local midnight with 3 decimals (wraps at 86400).

Passings are computed from the input: per-car lap times (--car) and/or a script file (--script),
counted from the race start. The race starts (default) at each "?" request that comes more than
8 s after the previous one (Race sends "?" at RaceStart, then every 5 s during a race), so the
start is the time in that "$" answer, and the race is over when no "?" came for 8 s (RaceStop);
or --start now | SECONDS after launch | file:PATH (starts when PATH appears; the file is removed),
and the race is over when all its passings are sent. With --warmup the cars lap the track while
no race runs (Race's grid check in DialogStart needs passings before the start).
Stop it with SIGTERM/Ctrl-C. Python 3 stdlib only.
"""
import argparse, os, select, sys, termios, time, tty

p = argparse.ArgumentParser(description=__doc__, formatter_class=argparse.RawDescriptionHelpFormatter)
p.add_argument("--tty", default="/tmp/ttyDECODER", help="decoder side of the pty pair")
p.add_argument("--id", type=int, default=4711, help="decoder id")
p.add_argument("--noise", type=int, default=30, help="noise level in status lines (sent as N-2..N+2)")
p.add_argument("--car", action="append", default=[], metavar="TP:LAP[,LAP...][@FIRST]",
               help="transponder and lap time(s) in s (cycled); first pass FIRST s after the start "
                    "(default: one lap)")
p.add_argument("--passes", type=int, default=11, help="passings per --car (default 11: lap 0 + 10 laps)")
p.add_argument("--script", help='file of lines "SECONDS TRANSPONDER [HITS [STRENGTH]]" from the start')
p.add_argument("--start", default="query", help="query (default) | now | SECONDS after launch | file:PATH")
p.add_argument("--warmup", action="store_true",
               help="before each start the cars lap the track (every first LAP s), for the grid check")
p.add_argument("--clock", type=float, help="decoder clock at launch in s of day (default: local time)")
a = p.parse_args()

HITS, STRENGTH, QUERY_GAP = 40, 100, 8.0
t0 = time.monotonic()
lt = time.localtime()
base = a.clock if a.clock is not None else lt.tm_hour * 3600 + lt.tm_min * 60 + lt.tm_sec + (time.time() % 1)


def clock(m):  # decoder time at monotonic time m
    return (base + m - t0) % 86400


cars, plan = [], []
for c in a.car:
    tp, rest = c.split(":", 1)
    laps, first = (rest.split("@") + [None])[:2]
    laps = [float(x) for x in laps.split(",")]
    cars.append((tp, laps))
    t = float(first) if first is not None else laps[0]
    for i in range(a.passes):
        plan.append((t, tp, HITS, STRENGTH))
        t += laps[i % len(laps)]
if a.script:
    for line in open(a.script):
        f = line.split()
        if f and not f[0].startswith("#"):
            plan.append((float(f[0]), f[1], int(f[2]) if len(f) > 2 else HITS, int(f[3]) if len(f) > 3 else STRENGTH))
plan.sort(key=lambda e: e[0])

fd = os.open(a.tty, os.O_RDWR | os.O_NOCTTY)
tty.setraw(fd, termios.TCSANOW)
seq = 0


def send(kind, *fields):
    global seq
    seq += 1
    os.write(fd, ("\x01" + kind + "\t" + "\t".join(str(x) for x in (a.id, seq) + fields) + "\r\n").encode())


def log(msg):
    print("%8.3f %s" % (time.monotonic() - t0, msg), file=sys.stderr, flush=True)


race_t0, nxt = None, 0          # monotonic time of the running race's start, next plan index
last_query = -1e9
next_beat = t0 + 1.0
buf = b""
start_at = t0 if a.start == "now" else None if a.start == "query" or a.start.startswith("file:") else t0 + float(a.start)
log("decoder %d on %s, clock %.3f, %d passings per race, start: %s" % (a.id, a.tty, base, len(plan), a.start))


def warm_from(m):  # next warm-up pass per car
    return {tp: m + 1.0 + i * 0.7 for i, (tp, laps) in enumerate(cars)}


def start_race(m):
    global race_t0, nxt
    race_t0, nxt = m, 0
    log("race start at decoder time %.3f" % clock(m))


def end_race(why):
    global race_t0, warm
    race_t0, warm = None, warm_from(time.monotonic())
    log("race over (%s)" % why)


warm = warm_from(t0)
while True:
    now = time.monotonic()
    if race_t0 is None and start_at is not None and now >= start_at:
        start_race(start_at)
        start_at = None
    if race_t0 is None and a.start.startswith("file:") and os.path.exists(a.start[5:]):
        os.remove(a.start[5:])
        start_race(now)
    if now >= next_beat:
        send("#", a.noise + seq % 5 - 2)
        next_beat = now + 1.0
    if race_t0 is not None:
        while nxt < len(plan) and now >= race_t0 + plan[nxt][0]:
            off, tp, hits, strength = plan[nxt]
            send("@", tp, "%.3f" % clock(race_t0 + off), hits, strength)
            log("passing %s at %.3f (+%.3f s)" % (tp, clock(race_t0 + off), off))
            nxt += 1
        if a.start == "query" and now - last_query > QUERY_GAP:
            end_race("no ? request for %.0f s" % QUERY_GAP)
        elif a.start != "query" and nxt >= len(plan):
            end_race("all passings sent")
    elif a.warmup:
        for tp, laps in cars:
            if now >= warm[tp]:
                send("@", tp, "%.3f" % clock(warm[tp]), HITS, STRENGTH)
                log("warm-up passing %s at %.3f" % (tp, clock(warm[tp])))
                warm[tp] += laps[0]
    waits = [next_beat - now, 0.5]
    if race_t0 is not None and nxt < len(plan):
        waits.append(race_t0 + plan[nxt][0] - now)
    if race_t0 is None and a.warmup and warm:
        waits.append(min(warm.values()) - now)
    r, _, _ = select.select([fd], [], [], max(0.0, min(waits)))
    if r:
        buf += os.read(fd, 4096)
        while b"\n" in buf:
            line, buf = buf.split(b"\n", 1)
            line = line.rstrip(b"\r").lstrip(b"\x01").decode("ascii", "replace")
            f = line.split(";")
            if f[0] != "?":
                log("ignored from Race: %r" % line)
                continue
            m = time.monotonic()
            if len(f) > 3 and f[3] == "10":
                send("$", 10, "%.3f" % clock(m))
            else:
                log("unanswered request: %r" % line)
            if a.start == "query" and m - last_query > QUERY_GAP:
                start_race(m)
            last_query = m
