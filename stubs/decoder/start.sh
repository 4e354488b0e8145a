#!/bin/bash
# Stand-in for the transponder decoder on a serial port: builds the modem-line shim (ptyshim.so),
# makes the pty pair /dev/ttyUSB9 (Race's side) <-> /tmp/ttyDECODER (the simulator's side) with
# socat, and starts decoder_sim.py on it in the background with the arguments given.
#   stubs/decoder/start.sh [decoder_sim.py args...]   e.g. --warmup --car 1234567:20.5 --car 7654321:21.0
#   stubs/decoder/start.sh stop                       ends the socat and simulator it started
# Then run Race with LD_PRELOAD=$DECODER_RUN/ptyshim.so and COM port /dev/ttyUSB9.
# Files (shim, pids, logs) go to $DECODER_RUN (default /tmp/race-decoder).
set -e
here=$(cd "$(dirname "$0")" && pwd)
run=${DECODER_RUN:-/tmp/race-decoder}
port=${DECODER_PORT:-/dev/ttyUSB9}
side=${DECODER_TTY:-/tmp/ttyDECODER}
mkdir -p "$run"

stop() {
    for f in "$run/sim.pid" "$run/socat.pid"; do
        [ -f "$f" ] && kill "$(cat "$f")" 2>/dev/null || true
        rm -f "$f"
    done
}
if [ "$1" = stop ]; then stop; exit 0; fi
stop

gcc -shared -fPIC -o "$run/ptyshim.so" "$here/ptyshim.c" -ldl

rm -f "$port" "$side"
socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$side" 2>"$run/socat.log" &
echo $! >"$run/socat.pid"
for _ in $(seq 50); do [ -e "$port" ] && [ -e "$side" ] && break; sleep 0.1; done
[ -e "$side" ] || { echo "socat did not make $port / $side (see $run/socat.log)" >&2; exit 1; }

python3 "$here/decoder_sim.py" --tty "$side" "$@" 2>"$run/sim.log" &
echo $! >"$run/sim.pid"
sleep 0.5
kill -0 "$(cat "$run/sim.pid")" 2>/dev/null || { cat "$run/sim.log" >&2; exit 1; }
echo "decoder stand-in on $port (socat pid $(cat "$run/socat.pid"), simulator pid $(cat "$run/sim.pid"), log $run/sim.log)"
echo "run Race with: LD_PRELOAD=$run/ptyshim.so"
