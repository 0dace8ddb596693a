#!/usr/bin/env bash
# Stand-in for the PIC resistance/temperature meter, a device that can't be had here. It computes
# each packet from its arguments and writes ten a second to a pseudo-terminal that socat links
# under a name that Mono lists as a serial port. A packet is CR, LF, 8 hex digits of resistance in
# milliohms, a comma, 3 hex digits of temperature in tenths of a degree, and for PIC version 1.3 a
# comma and the test current code 0-3 (20mA, 2mA, 200uA, 20uA), which steps every second.
#   -p PORT       port name (default /dev/ttyUSB0)
#   -r MILLIOHMS  starting resistance (default 100000)
#   -l MILLIOHMS  resistance of the layer that each sample adds in parallel, 0 for none (default 10000000)
#   -t TENTHS     temperature in tenths of a degree (default 253)
#   -v VERSION    PIC version, 1.2 or 1.3 (default 1.2)
#   -u            send 7FFFFFFF, the no-reading value, in place of the resistance
if [ "$1" = --packets ]; then
    n=0
    while :; do
        if [ -n "$unknown" ]; then r=$((0x7FFFFFFF))
        elif [ "$layer" -gt 0 ]; then r=$((r0 * layer / (layer + n * r0)))
        else r=$r0
        fi
        printf '\r\n%08X,%03X' "$r" "$temp"
        if [ "$version" = 1.3 ]; then printf ',%d' $((n / 10 % 4)); fi
        n=$((n + 1))
        sleep 0.1
    done
fi
port=/dev/ttyUSB0 r0=100000 layer=10000000 temp=253 version=1.2 unknown=
while getopts p:r:l:t:v:u opt; do
    case $opt in
        p) port=$OPTARG ;;
        r) r0=$OPTARG ;;
        l) layer=$OPTARG ;;
        t) temp=$OPTARG ;;
        v) version=$OPTARG ;;
        u) unknown=1 ;;
        *) exit 2 ;;
    esac
done
export r0 layer temp version unknown
exec socat -u EXEC:"bash $(realpath "$0") --packets" "PTY,link=$port,raw,echo=0"
