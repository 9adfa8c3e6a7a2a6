#!/bin/sh
# Builds the stand-ins, sets up the printer's, and runs the tests on Mono under a virtual display.
set -e
cd "$(dirname "$0")/.."
sh stubs/build.sh
sh stubs/printer.sh
export LD_LIBRARY_PATH=$PWD/stubs/lib LD_PRELOAD=$PWD/stubs/lib/libptyioctl.so MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1024x768x24" dotnet test tests/MC30MEASURE.Tests "$@"
