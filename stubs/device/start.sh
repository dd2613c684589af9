#!/bin/bash
# Starts the stand-ins for the generator controller on the serial link: the device stand-in (DeviceStandIn.vbproj)
# on loopback TCP and socat giving it the pseudo-terminal $DEVICE_TTY; builds the Mono pty shim (ptyshim.c) and the
# stand-in when needed. Idempotent. Usage: start.sh [start|stop|status] [extra stand-in options]
# Env: DEVICE_MODEL (547; any model name of the settings tree, or 527/537/307/...), DEVICE_PORT (7009),
# DEVICE_CTL (DEVICE_PORT+1, text control port), DEVICE_TTY (/dev/ttyUSB9), DEVICE_IMAGE (raw memory image file),
# DEVICE_MODEM=1 (AT modem in front), DEVICE_SMS (file the SMS texts are appended to), DEVICE_RUN (/tmp/rainbow-device).
D=$(cd "$(dirname "$0")" && pwd)
PORT=${DEVICE_PORT:-7009}; CTL=${DEVICE_CTL:-$((PORT + 1))}; TTY=${DEVICE_TTY:-/dev/ttyUSB9}
RUN=${DEVICE_RUN:-/tmp/rainbow-device}; SHIM=$D/bin/ptyshim.so; EXE=$D/bin/Debug/net48/DeviceStandIn.exe
mkdir -p "$RUN" "$D/bin"
alive() { [ -f "$RUN/$1.pid" ] && kill -0 "$(cat "$RUN/$1.pid")" 2>/dev/null; }
cmd=${1:-start}; [ $# -gt 0 ] && shift

if [ "$cmd" = stop ]; then
  if alive link; then l=$(cat "$RUN/link.pid"); kids=$(pgrep -P "$l"); kill "$l"; [ -n "$kids" ] && kill $kids 2>/dev/null; fi
  alive standin && { s=$(cat "$RUN/standin.pid"); kill "$s"; }
  # socat removes its pty link as it ends, the stand-in frees its ports: waited for, before a new start.
  for p in $l $kids $s; do for i in $(seq 50); do kill -0 "$p" 2>/dev/null || break; sleep 0.1; done; done
  rm -f "$RUN/link.pid" "$RUN/standin.pid"; [ -L "$TTY" ] && rm -f "$TTY"
  echo "device stand-in stopped"; exit 0
fi
if [ "$cmd" = status ]; then
  alive standin && echo "stand-in running (pid $(cat "$RUN/standin.pid"))" || echo "stand-in not running"
  alive link && echo "link $TTY up (pid $(cat "$RUN/link.pid"))" || echo "link not running"; exit 0
fi

command -v socat >/dev/null || { apt-get update -qq && apt-get install -y -qq socat >/dev/null; } || exit 1
if [ ! -f "$SHIM" ] || [ "$D/ptyshim.c" -nt "$SHIM" ]; then gcc -shared -fPIC -o "$SHIM" "$D/ptyshim.c" -ldl || exit 1; fi
if [ ! -f "$EXE" ] || [ "$D/DeviceStandIn.vb" -nt "$EXE" ] || [ "$D/DeviceStandIn.vbproj" -nt "$EXE" ]; then
  dotnet build "$D/DeviceStandIn.vbproj" -nologo -v q >"$RUN/build.log" 2>&1 || { cat "$RUN/build.log"; exit 1; }
fi
if ! alive standin; then
  args=(--port "$PORT" --ctl "$CTL" --model "${DEVICE_MODEL:-547}")
  [ -n "$DEVICE_IMAGE" ] && args+=(--image "$DEVICE_IMAGE")
  [ "$DEVICE_MODEM" = 1 ] && args+=(--modem)
  [ -n "$DEVICE_SMS" ] && args+=(--sms "$DEVICE_SMS")
  setsid mono "$EXE" "${args[@]}" "$@" >"$RUN/standin.log" 2>&1 </dev/null &
  echo $! >"$RUN/standin.pid"
fi
for i in $(seq 100); do (exec 3<>"/dev/tcp/127.0.0.1/$CTL") 2>/dev/null && break; sleep 0.1; done
alive standin || { cat "$RUN/standin.log"; exit 1; }
# socat connects to the stand-in when a program opens the pty and ends when it closes it; the loop makes a new pty.
if ! alive link; then
  setsid bash -c "while :; do socat -t 0.05 pty,link=$TTY,raw,echo=0,wait-slave tcp:127.0.0.1:$PORT; sleep 0.05; done" \
    >>"$RUN/socat.log" 2>&1 </dev/null &
  echo $! >"$RUN/link.pid"
fi
for i in $(seq 50); do [ -e "$TTY" ] && break; sleep 0.1; done
head -1 "$RUN/standin.log"
echo "port $TTY, control 127.0.0.1:$CTL"
echo "LD_PRELOAD=$SHIM"
