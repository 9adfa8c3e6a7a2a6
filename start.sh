#!/bin/bash
# Starts MC30MEASURE on Mono against the stand-ins in stubs/: the meter stand-in on a socat pty
# pair, the kernel32 settings stand-in, the pty modem-line preload and the CUPS PDF printer.
# Usage: ./start.sh [csv-file] [DEBUG], then type "sensitivity bias" lines for the meter.
set -e
cd "$(dirname "$0")"
port=${MC30_PORT:-/dev/ttyUSB0}
sh stubs/build.sh
dotnet build -v q src/MC30MEASURE.vbproj
dotnet build -v q stubs/MC30Meter/MC30Meter.vbproj
sh stubs/printer.sh
export LD_LIBRARY_PATH=$PWD/stubs/lib LD_PRELOAD=$PWD/stubs/lib/libptyioctl.so MONO_IOMAP=all
socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link=/tmp/mc30-meter &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
sleep 1
mono src/bin/Debug/net48/MC30MEASURE.exe "$port" "$@" &
mono stubs/MC30Meter/bin/Debug/net48/MC30Meter.exe /tmp/mc30-meter
