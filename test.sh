#!/usr/bin/env bash
# Builds every project in VALRETRO.sln and runs all tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
log=$(mktemp)
trap 'rm -f "$log"' EXIT
dotnet build VALRETRO.sln -nologo -v q
rc=0
xvfb-run -a dotnet test VALRETRO.sln --no-build -nologo --blame-hang-timeout 10m 2>&1 | tee "$log" || rc=$?
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
echo "tests: $passed passed, $failed failed"
exit $rc
