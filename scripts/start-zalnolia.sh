#!/usr/bin/env bash
# Builds ZALNOLIA (Rainbow.exe) and starts it under Mono from its build output, beside the device stand-in
# and its serial link /dev/ttyUSB9 (stubs/device), with ALSA's null device for sound (stubs/sound). Without a
# display it starts Xvfb on :99.
set -e
cd "$(dirname "$0")/.."
dotnet build 005_ZALNOLIA/src/ZALNOLIA.vbproj -nologo -v q
bash stubs/device/start.sh
bash scripts/start-printer.sh
if [ -z "$DISPLAY" ]; then
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 -noreset >/dev/null 2>&1 & }
  export DISPLAY=:99
  for i in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.2; done
fi
export PATH="$PWD/stubs/notepad:$PATH" ALSA_CONFIG_PATH="/usr/share/alsa/alsa.conf:$PWD/stubs/sound/asound.conf"
cd 005_ZALNOLIA/src/bin/Debug/net48
MONO_IOMAP=all LD_PRELOAD="$PWD/../../../../../stubs/device/bin/ptyshim.so" exec mono Rainbow.exe
