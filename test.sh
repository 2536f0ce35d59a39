#!/usr/bin/env bash
# Builds every project in VALRETRO.sln and runs all tests under Mono and Xvfb, one test project
# after another, each with its own Xvfb screen.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
stubs/build-natives.sh
dotnet build VALRETRO.sln -nologo -v q
# The program's tests reach the module stand-in over pseudo-terminals (stubs/ptyserial) and start
# the device tools in stubs/devicetools; sound goes to stubs/alsa's null device; Tahoma comes
# from fonts-wine through stubs/fonts.
export LD_PRELOAD=$PWD/stubs/ptyserial/libptyserial.so
export PATH=$PWD/stubs/devicetools:$PATH
export ALSA_CONFIG_PATH=$PWD/stubs/alsa/asound.conf
export FONTCONFIG_FILE=$PWD/stubs/fonts/fonts.conf
# The native stand-ins that VALRETRO.exe.config maps lie beside the program in the test output.
export LD_LIBRARY_PATH=$PWD/tests/VALRETRO.Tests/bin/Debug/net48${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
log=$(mktemp)
trap 'rm -f "$log"' EXIT
rc=0
# A test host that dies in native code (libgdiplus's heap, seen now and then under Mono) takes its
# whole project with it: that project is run once more, and its second run counts.
for proj in tests/*/*.csproj tests/*/*.vbproj; do
	for try in 1 2; do
		one=$(mktemp)
		prc=0
		timeout 20m xvfb-run -a -s "-screen 0 1024x768x24" dotnet test "$proj" --no-build -nologo 2>&1 | tee "$one" || prc=$?
		if [ $prc -ne 0 ] && [ $try -eq 1 ] && grep -q "Test host process crashed\|Test Run Aborted" "$one"; then
			echo "test host crashed; running $proj once more"
			rm -f "$one"
			continue
		fi
		cat "$one" >> "$log"
		rm -f "$one"
		[ $prc -eq 0 ] || rc=1
		break
	done
done
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
echo "tests: $passed passed, $failed failed"
exit $rc
