#!/bin/bash
# stubs/link.sh - the stand-in device link (not part of BelraTra).
# Builds stubs/ptyfix.so and the stand-in device (stubs/device) when missing or older than their
# source, then runs the device behind a pseudo-terminal that socat links as $BELRATRA_PORT
# (default /dev/ttyUSB0, which Mono's SerialPort.GetPortNames lists). RS-485 addresses hosted:
# $BELRATRA_ADDRS (default "11 12 13 14"); in RS-232 form the first one answers.
#   source stubs/link.sh          start it; exports PTYFIX_SO; "link_stop" stops it
#   stubs/link.sh start | stop    start in the background / stop it again
#   stubs/link.sh run CMD ARGS..  start, run CMD with LD_PRELOAD=ptyfix.so LANG=C MONO_IOMAP=all, stop
STUBS=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
PORT=${BELRATRA_PORT:-/dev/ttyUSB0}
ADDRS=${BELRATRA_ADDRS:-11 12 13 14}
PIDFILE=/tmp/belratra-link-$(basename "$PORT").pid
LOG=/tmp/belratra-link-$(basename "$PORT").log
export PTYFIX_SO=$STUBS/ptyfix.so
DEVICE_EXE=$STUBS/device/bin/Release/net48/Device.exe

link_build() {
    if [ ! -f "$PTYFIX_SO" ] || [ "$STUBS/ptyfix.c" -nt "$PTYFIX_SO" ]; then
        gcc -shared -fPIC -O2 -o "$PTYFIX_SO" "$STUBS/ptyfix.c" -ldl || return 1
    fi
    if [ ! -f "$DEVICE_EXE" ] || [ "$STUBS/device/Device.vb" -nt "$DEVICE_EXE" ]; then
        LANG=C dotnet build -nologo -v q -c Release "$STUBS/device/Device.vbproj" >"$LOG" 2>&1 \
            || { cat "$LOG"; return 1; }
    fi
}

link_stop() {
    if [ -f "$PIDFILE" ]; then
        kill "$(cat "$PIDFILE")" 2>/dev/null
        rm -f "$PIDFILE"
    fi
    sleep 0.2; [ -L "$PORT" ] && rm -f "$PORT"
    return 0
}

link_start() {
    link_build || return 1
    if [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
        echo "stand-in device already running on $PORT"; return 0
    fi
    [ -e "$PORT" ] && [ ! -L "$PORT" ] && { echo "$PORT exists and is not a link; set BELRATRA_PORT"; return 1; }
    rm -f "$PORT"
    # raw,echo=0: CRs pass untranslated, nothing echoed; the device flushes every reply itself.
    socat -d PTY,link="$PORT",raw,echo=0 EXEC:"mono $DEVICE_EXE $ADDRS" 2>>"$LOG" &
    echo $! >"$PIDFILE"
    for _ in $(seq 50); do [ -e "$PORT" ] && break; sleep 0.1; done
    [ -e "$PORT" ] || { echo "link $PORT did not appear, see $LOG"; link_stop; return 1; }
    echo "stand-in device ($ADDRS) on $PORT; run the program with LD_PRELOAD=$PTYFIX_SO"
}

case "${1:-}" in
    start) link_start ;;
    stop) link_stop ;;
    run) shift; link_start || exit 1
         LD_PRELOAD=$PTYFIX_SO LANG=C MONO_IOMAP=all "$@"; rc=$?
         link_stop; exit $rc ;;
    *) if [ "${BASH_SOURCE[0]}" != "$0" ]; then link_start
       else echo "usage: $0 start|stop|run CMD..  (or source it)"; exit 2; fi ;;
esac
