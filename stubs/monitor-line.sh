#!/usr/bin/env bash
# monitor-line.sh - the mesh monitor stand-in line, for running and testing the program here.
#
# Makes a pty pair with socat, links the program's side where Mono's SerialPort.GetPortNames()
# lists it (default /dev/ttyUSB0), runs the stand-in (MonitorStandIn, the mesh monitor's
# stand-in) on the other side, and builds both the stand-in and the LD_PRELOAD library
# ptyioctl.so (which lets Mono's SerialPort.Open set DTR/RTS on a pty) when they are missing.
#
#   stubs/monitor-line.sh [options] [--] [command args...]
#     -p, --period SECONDS  seconds between status chirps (env MONITOR_CHIRP_PERIOD, default 3)
#     -d, --device PATH     the program's side of the line (env MONITOR_DEVICE, default /dev/ttyUSB0)
#     -l, --log FILE        the stand-in's frame log (env MONITOR_LOG, default: this script's stderr)
#
# With a command: runs it with LD_PRELOAD set to the library and viewers/ (the stand-ins for the
# Windows viewers) first on PATH, then stops the line and exits with the command's exit code, e.g.
#   stubs/monitor-line.sh -- xvfb-run -a mono src/bin/Debug/net48/MeshMonitorUtility.exe
# Without one: keeps the line up until interrupted (Ctrl-C). Start the program by hand from
# another shell with the library preloaded:
#   export LD_PRELOAD=<stubs>/build/ptyioctl.so     (the path is printed when the line is up)
#   export PATH=<stubs>/viewers:$PATH
#   mono src/bin/Debug/net48/MeshMonitorUtility.exe
set -u

STUBS="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PERIOD="${MONITOR_CHIRP_PERIOD:-3}"
DEVICE="${MONITOR_DEVICE:-/dev/ttyUSB0}"
LOG="${MONITOR_LOG:-}"

while [ $# -gt 0 ]; do
    case "$1" in
        -p|--period) PERIOD="$2"; shift 2 ;;
        -d|--device) DEVICE="$2"; shift 2 ;;
        -l|--log) LOG="$2"; shift 2 ;;
        -h|--help) sed -n '2,22p' "$0"; exit 0 ;;
        --) shift; break ;;
        *) break ;;
    esac
done

say() { echo "monitor-line: $*" >&2; }

# --- build what is missing or older than its source -----------------------------------------
BUILD="$STUBS/build"
LIB="$BUILD/ptyioctl.so"
EXE="$STUBS/MonitorStandIn/bin/Release/net48/MonitorStandIn.exe"
mkdir -p "$BUILD"
if [ ! -f "$LIB" ] || [ "$STUBS/ptyioctl.c" -nt "$LIB" ]; then
    say "building $LIB"
    gcc -shared -fPIC -O2 -Wall -o "$LIB" "$STUBS/ptyioctl.c" -ldl || { say "gcc failed"; exit 1; }
fi
if [ ! -f "$EXE" ] || [ -n "$(find "$STUBS/MonitorStandIn" -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$EXE")" ]; then
    say "building the stand-in"
    dotnet build -c Release "$STUBS/MonitorStandIn/MonitorStandIn.vbproj" >"$BUILD/standin-build.log" 2>&1 \
        || { cat "$BUILD/standin-build.log" >&2; say "dotnet build failed"; exit 1; }
fi
if ! command -v socat >/dev/null; then
    say "installing socat"
    { apt-get update -qq && apt-get install -y -qq socat; } >&2 || { say "socat is missing"; exit 1; }
fi

# --- the line ---------------------------------------------------------------------------------
line_in_use() {    # a running socat (another line) holds link=$DEVICE
    local f
    for f in /proc/[0-9]*/cmdline; do
        tr '\0' ' ' <"$f" 2>/dev/null | grep -q "^socat .*link=$DEVICE " && return 0
    done
    return 1
}
if [ -L "$DEVICE" ]; then
    if [ -e "$DEVICE" ] && line_in_use; then
        say "$DEVICE is in use by another running line: stop it or choose another with --device"; exit 1
    fi
    rm -f "$DEVICE"                       # stale link from an earlier run
elif [ -e "$DEVICE" ]; then
    say "$DEVICE exists and is not a link: choose another with --device"; exit 1
fi
RUN="$(mktemp -d /tmp/monitor-line.XXXXXX)"
SIDE="$RUN/monitor"
SOCAT_PID=""; STANDIN_PID=""

cleanup() {
    [ -n "$STANDIN_PID" ] && kill "$STANDIN_PID" 2>/dev/null
    [ -n "$SOCAT_PID" ] && kill "$SOCAT_PID" 2>/dev/null
    [ -n "$STANDIN_PID" ] && wait "$STANDIN_PID" 2>/dev/null
    [ -n "$SOCAT_PID" ] && wait "$SOCAT_PID" 2>/dev/null
    [ -L "$DEVICE" ] && rm -f "$DEVICE"
    rm -rf "$RUN"
}
trap cleanup EXIT
trap 'exit 130' INT
trap 'exit 143' TERM

socat pty,raw,echo=0,link="$DEVICE" pty,raw,echo=0,link="$SIDE" &
SOCAT_PID=$!
for _ in $(seq 100); do
    [ -L "$DEVICE" ] && [ -L "$SIDE" ] && break
    kill -0 "$SOCAT_PID" 2>/dev/null || { say "socat failed"; exit 1; }
    sleep 0.05
done
[ -L "$DEVICE" ] && [ -L "$SIDE" ] || { say "socat made no link"; exit 1; }

if [ -n "$LOG" ]; then
    mono "$EXE" --port "$SIDE" --period "$PERIOD" 2>>"$LOG" &
else
    mono "$EXE" --port "$SIDE" --period "$PERIOD" &
fi
STANDIN_PID=$!
# ready when the stand-in holds its side of the pty open
PTS="$(readlink -f "$SIDE")"
for _ in $(seq 200); do
    ls -l /proc/"$STANDIN_PID"/fd 2>/dev/null | grep -q " $PTS\$" && break
    kill -0 "$STANDIN_PID" 2>/dev/null || { say "the stand-in failed to start"; exit 1; }
    sleep 0.05
done

export LD_PRELOAD="$LIB${LD_PRELOAD:+:$LD_PRELOAD}"
# the stand-ins for the Windows viewers the program opens its files with (viewers/)
export PATH="$STUBS/viewers:$PATH"
if [ $# -gt 0 ]; then
    "$@"
    exit $?
fi
say "line up: the program's side is $DEVICE; chirp period $PERIOD s"
say "from another shell: export LD_PRELOAD=$LIB   then start the program; Ctrl-C here stops the line"
while kill -0 "$SOCAT_PID" 2>/dev/null && kill -0 "$STANDIN_PID" 2>/dev/null; do
    sleep 1
done
say "the line went down"
exit 1
