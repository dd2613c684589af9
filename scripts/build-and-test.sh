#!/usr/bin/env bash
# Builds every part and runs every test; the last line is "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
log=$(mktemp)
rc=0
for p in 001_Updater/src/Updater.csproj 002_RainbowTools/src/Rainbow.Tools.csproj \
         004_RainbowModels/src/Rainbow.Models.csproj 003_RainbowData/src/Rainbow.Data.csproj \
         005_ZALNOLIA/src/ZALNOLIA.vbproj; do
  dotnet build "$p" -nologo -v q || rc=1
done
for t in tests/*/; do
  ls "$t"*.??proj >/dev/null 2>&1 || continue
  dotnet test "$t" 2>&1 | tee -a "$log" || rc=1
done
awk '/(Passed|Failed)! +- +Failed:/ { gsub(",",""); f+=$4; p+=$6 } END { printf "%d passed, %d failed\n", p, f }' "$log"
rm -f "$log"
exit $rc
