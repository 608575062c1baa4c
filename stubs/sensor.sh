#!/usr/bin/env bash
# Stand-in for the sensor on a serial line: a pseudo-terminal pair made with socat, one end linked
# as LINK for the program, the sensor stand-in (stubs/SensorStandIn, built first) on the other.
# Usage: stubs/sensor.sh [LINK [ADDRESS [LIGHT [TEMPERATURE_IN_TENTHS]]]]
link=${1:-/dev/ttyUSB0}
device=$(mktemp -u /tmp/sensor.XXXXXX)
socat pty,raw,echo=0,link="$link" pty,raw,echo=0,link="$device" &
pair=$!
trap 'kill $pair $sensor 2>/dev/null' EXIT
trap 'exit 143' TERM INT
while [ ! -e "$link" ] || [ ! -e "$device" ]; do sleep 0.1; done
mono "$(dirname "$0")/SensorStandIn/bin/Debug/net48/SensorStandIn.exe" "$device" "${2:-1}" "${3:-400}" "${4:-235}" &
sensor=$!
wait $sensor
