#!/usr/bin/env bash
# Builds every project in VALRETRO.sln and runs all tests under Mono and Xvfb, one test project
# after another, each with its own Xvfb screen.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
stubs/build-natives.sh
dotnet build VALRETRO.sln -nologo -v q
# The program's tests reach the module stand-in over pseudo-terminals (stubs/ptyserial) and start
# the device tools in stubs/devicetools; sound goes to stubs/alsa's null device.
export LD_PRELOAD=$PWD/stubs/ptyserial/libptyserial.so
export PATH=$PWD/stubs/devicetools:$PATH
export ALSA_CONFIG_PATH=$PWD/stubs/alsa/asound.conf
log=$(mktemp)
trap 'rm -f "$log"' EXIT
rc=0
for proj in tests/*/*.csproj tests/*/*.vbproj; do
	xvfb-run -a -s "-screen 0 1024x768x24" dotnet test "$proj" --no-build -nologo --blame-hang-timeout 10m 2>&1 | tee -a "$log" || rc=1
done
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
echo "tests: $passed passed, $failed failed"
exit $rc
