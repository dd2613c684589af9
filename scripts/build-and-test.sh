#!/usr/bin/env bash
# Builds every part and runs every test; the last line is "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all PATH="$PWD/stubs/notepad:$PATH" ALSA_CONFIG_PATH="/usr/share/alsa/alsa.conf:$PWD/stubs/sound/asound.conf"
log=$(mktemp)
rc=0
for p in 001_Updater/src/Updater.csproj 002_RainbowTools/src/Rainbow.Tools.csproj \
         004_RainbowModels/src/Rainbow.Models.csproj 003_RainbowData/src/Rainbow.Data.csproj \
         005_ZALNOLIA/src/ZALNOLIA.vbproj; do
  dotnet build "$p" -nologo -v q || rc=1
done
dotnet test tests/Rainbow.Tests 2>&1 | tee -a "$log" || rc=1
# ZALNOLIA reads its files from the folder of the process's exe: its tests run in xunit's console runner
# beside them, on a display, against the device stand-in over its pty (LD_PRELOAD: stubs/device/ptyshim.c);
# each test class in a process of its own, stopped after 20 minutes (all of them after an hour). A class that hangs
# prints its threads' stacks first (SIGQUIT), and its last started test and those stacks are repeated above the
# summary. VB_TEST_CLASSES (class names, space-separated) runs fewer.
VB_TEST_CLASSES=${VB_TEST_CLASSES-StartTests DeviceTests ParameterWindows8Tests ParameterWindows527Tests ParameterWindows547Tests
  ParameterWindows509Tests ParameterWindows109Tests ModemTests ToolsTests}
bash scripts/start-printer.sh
if dotnet build tests/ZALNOLIA.Tests -nologo -v q && bash stubs/device/start.sh >/dev/null; then
  # -noreset: a class's process that connects while Xvfb resets after the last one left gets no display
  [ -n "$DISPLAY" ] || { pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 -noreset >/dev/null 2>&1 & }; export DISPLAY=:99; }
  for i in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.2; done
  end=$((SECONDS + 3600)); out=$(mktemp); hangs=$(mktemp)
  for c in $VB_TEST_CLASSES; do
    t=$((end - SECONDS)); [ $t -gt 1200 ] && t=1200; [ $t -lt 1 ] && t=1
    ( cd tests/ZALNOLIA.Tests/bin/Debug/net48 && LD_PRELOAD=$PWD/../../../../../stubs/device/bin/ptyshim.so \
      timeout -s QUIT -k 10 $t mono xunit.console.exe ZALNOLIA.Tests.dll -noappdomain -verbose -class ZALNOLIA.Tests.$c \
      || { [ $? -lt 124 ] || echo "$c: stopped after $t s"; false; } ) 2>&1 | tee "$out" || rc=1
    cat "$out" >>"$log"
    grep -q ": stopped after" "$out" && { grep ": stopped after" "$out"; grep "\[STARTING\]" "$out" | tail -1
      sed -n '/^Full thread dump/,$p' "$out" | grep -E '^"|^  at ' | grep -v "(wrapper" | head -80; } >>"$hangs"
  done
  [ -s "$hangs" ] && { echo "=== hung:"; cat "$hangs"; }
  rm -f "$out" "$hangs"
else
  rc=1
fi
awk '/(Passed|Failed)! +- +Failed:/ { gsub(",",""); f+=$4; p+=$6 }
     /Total: [0-9]+, Errors:/ { gsub(",",""); for (i=1;i<=NF;i++) { if ($i=="Total:") t=$(i+1); if ($i=="Errors:") e=$(i+1); if ($i=="Failed:") x=$(i+1); if ($i=="Skipped:") s=$(i+1) } p+=t-e-x-s; f+=e+x }
     /: stopped after [0-9]+ s$/ { f++ }
     END { printf "%d passed, %d failed\n", p, f }' "$log"
rm -f "$log"
exit $rc
