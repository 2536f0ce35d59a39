#!/usr/bin/env bash
# Stops the serial hardware stand-ins that start-devices.sh started (socat lines and
# modulesim), by the process ids it wrote to $RUN/pids.
#   stubs/stop-devices.sh [RUN]        RUN defaults to $VALRETRO_DEVICES_RUN
RUN=${1:-${VALRETRO_DEVICES_RUN:?usage: stop-devices.sh RUN}}
[ -f "$RUN/pids" ] || exit 0
while read -r pid; do
	kill "$pid" 2>/dev/null || true
done <"$RUN/pids"
rm -f "$RUN/pids"
