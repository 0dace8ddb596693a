#!/usr/bin/env bash
# Builds SRM and starts it under Mono together with the meter stand-in, stubs/meter.sh, which gets
# this script's arguments; under Xvfb where there is no display.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
stubs/meter.sh "$@" &
meter=$!
trap 'kill $meter' EXIT
export LD_PRELOAD=$PWD/stubs/ptyioctl.so
if [ -n "$DISPLAY" ]; then
    mono src/bin/Debug/net48/SRM.exe
else
    xvfb-run -a -s "-screen 0 1280x800x24" mono src/bin/Debug/net48/SRM.exe
fi
