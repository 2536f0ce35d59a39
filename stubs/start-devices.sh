#!/usr/bin/env bash
# Starts the stand-ins for the analyser's serial hardware (the four measuring modules and
# the backplane): five socat pseudo-terminal pairs and modulesim serving their device ends.
# Builds stubs/ptyserial/libptyserial.so (lets Mono's SerialPort open a pseudo-terminal,
# use it as LD_PRELOAD) and stubs/modulesim/bin/modulesim when needed.
#
#   eval "$(stubs/start-devices.sh [modulesim options])"     e.g. -m 1,3 -c 1:rate=50 -l LOG
#   stubs/stop-devices.sh                                     stops them again
#
# The run folder is $VALRETRO_DEVICES_RUN when set, else a new one under /tmp. The program
# ends are $RUN/ch1..ch4 and $RUN/bp, the device ends $RUN/ch1.dev..$RUN/bp.dev. Prints
# (on stdout, for eval) the exports VALRETRO_PORTS, VALRETRO_PTYSERIAL, VALRETRO_DEVICES_RUN.
set -euo pipefail
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
lib=$stubs/ptyserial/libptyserial.so
if [ ! -e "$lib" ] || [ "$stubs/ptyserial/ptyserial.c" -nt "$lib" ]; then
	gcc -shared -fPIC -O2 -o "$lib" "$stubs/ptyserial/ptyserial.c" -ldl >&2
fi
make -s -C "$stubs/modulesim" >&2

RUN=${VALRETRO_DEVICES_RUN:-$(mktemp -d /tmp/valretro-devices.XXXXXX)}
mkdir -p "$RUN"
if [ -s "$RUN/pids" ]; then
	echo "start-devices: $RUN/pids exists; run stop-devices.sh $RUN first" >&2
	exit 1
fi
names="ch1 ch2 ch3 ch4 bp"
for n in $names; do
	rm -f "$RUN/$n" "$RUN/$n.dev"
	socat "pty,link=$RUN/$n,raw,echo=0" "pty,link=$RUN/$n.dev,raw,echo=0" \
		</dev/null >>"$RUN/socat.log" 2>&1 &
	echo $! >>"$RUN/pids"
done
for _ in $(seq 50); do
	missing=0
	for n in $names; do
		[ -e "$RUN/$n" ] && [ -e "$RUN/$n.dev" ] || missing=1
	done
	[ $missing = 0 ] && break
	sleep 0.1
done
"$stubs/modulesim/bin/modulesim" -d "$RUN" "$@" </dev/null >>"$RUN/modulesim.log" 2>&1 &
echo $! >>"$RUN/pids"
sleep 0.2
if [ $missing = 1 ] || ! kill -0 $! 2>/dev/null; then
	cat "$RUN/socat.log" "$RUN/modulesim.log" >&2
	"$stubs/stop-devices.sh" "$RUN"
	exit 1
fi
echo "export VALRETRO_PORTS=$RUN/ch1,$RUN/ch2,$RUN/ch3,$RUN/ch4,$RUN/bp"
echo "export VALRETRO_PTYSERIAL=$lib"
echo "export VALRETRO_DEVICES_RUN=$RUN"
