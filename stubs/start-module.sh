#!/usr/bin/env bash
# Starts the Telit module stand-in (stubs/TelitModule) on a pty pair made by socat: one end is
# linked where Mono lists serial ports (default /dev/ttyACM0), the stand-in answers on the other.
# Builds the modem-line shim (ptyshim.so, LD_PRELOAD for the program and the stand-in) and the
# stand-in when missing.
#   stubs/start-module.sh [--cells FILE] [--fw VERSION] [--imei N] [--model M] [--survey-seconds S]
#                         [--port /dev/ttyACMn]
#   stubs/start-module.sh stop [--port /dev/ttyACMn]
# TELIT_LINK sets the default --port. The program then runs with LD_PRELOAD=$(pwd)/stubs/ptyshim.so.
set -u
here=$(cd "$(dirname "$0")" && pwd)
port=${TELIT_LINK:-/dev/ttyACM0}
cmd=start cells=$here/TelitModule/cells.txt args=()
while [ $# -gt 0 ]; do
    case "$1" in
        stop) cmd=stop ;;
        --port) port=$2; shift ;;
        --cells) cells=$(realpath "$2"); shift ;;
        --fw|--imei|--model|--survey-seconds) args+=("$1" "$2"); shift ;;
        *) echo "unknown option $1" >&2; exit 2 ;;
    esac
    shift
done
run=/tmp/telit-module-$(basename "$port")

stop() {
    for p in "$run/module.pid" "$run/socat.pid"; do
        # Only the processes this script started for this link (a stale pid may be another's now).
        [ -f "$p" ] && grep -qa "$run/module" "/proc/$(cat "$p")/cmdline" 2>/dev/null && kill "$(cat "$p")"
        rm -f "$p"
    done
    [ -L "$port" ] && rm -f "$port"
}
stop
[ "$cmd" = stop ] && exit 0

mkdir -p "$run"
# A new module has the firmware of its options: none loaded by the updater's stand-in, no reset.
rm -f "$run/firmware" "$run/reset"
[ "$here/ptyshim.so" -nt "$here/ptyshim.c" ] || gcc -shared -fPIC -O2 -o "$here/ptyshim.so" "$here/ptyshim.c" -ldl || exit 1
exe=$here/TelitModule/bin/Debug/net48/TelitModule.exe
[ "$exe" -nt "$here/TelitModule/TelitModule.vb" ] || dotnet build "$here/TelitModule/TelitModule.vbproj" -nologo -v q >"$run/build.log" || { cat "$run/build.log"; exit 1; }

socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$run/module" >"$run/socat.log" 2>&1 &
echo $! >"$run/socat.pid"
for i in $(seq 50); do [ -e "$port" ] && [ -e "$run/module" ] && break; sleep 0.1; done
[ -e "$port" ] || { echo "socat made no pty at $port" >&2; cat "$run/socat.log"; exit 1; }

LD_PRELOAD=$here/ptyshim.so nohup mono "$exe" --port "$run/module" --cells "$cells" "${args[@]}" >"$run/module.log" 2>&1 &
echo $! >"$run/module.pid"
sleep 1
kill -0 "$(cat "$run/module.pid")" 2>/dev/null || { cat "$run/module.log"; exit 1; }
cat "$run/module.log"
