#!/usr/bin/env bash
# Starts VALRETRO with its stand-ins: the measuring modules and the backplane (stubs/modulesim on
# socat serial lines, started by stubs/start-devices.sh, which takes the options given here, e.g.
# -m 1,3 for modules on channels 1 and 3 only), the Windows CE paths mapped by MONO_IOMAP=all, the
# pseudo-terminal ioctl library preloaded for Mono's SerialPort, and an 800x480 Xvfb screen when
# there is no display. stubs/devicetools holds the device tools the program starts, stubs/alsa
# a null loudspeaker, stubs/fonts the fontconfig file that adds fonts-wine's Tahoma.
#   bash start.sh [modulesim options]
set -euo pipefail
cd "$(dirname "$0")"
stubs/build-natives.sh
dotnet build 009_VALRETRO/src/VALRETRO.vbproj -nologo -v q -clp:ErrorsOnly
eval "$(stubs/start-devices.sh "$@")"
trap 'stubs/stop-devices.sh' EXIT
export MONO_IOMAP=all
export PATH=$PWD/stubs/devicetools:$PATH
export ALSA_CONFIG_PATH=$PWD/stubs/alsa/asound.conf
export FONTCONFIG_FILE=$PWD/stubs/fonts/fonts.conf
run=(env LD_PRELOAD="$VALRETRO_PTYSERIAL" mono 009_VALRETRO/src/bin/Debug/net48/VALRETRO.exe)
if [ -n "${DISPLAY:-}" ]; then
	"${run[@]}"
else
	xvfb-run -a -s "-screen 0 800x480x24" "${run[@]}"
fi
