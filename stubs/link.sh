#!/bin/bash
# Stand-in for the USB cable to the VFD clock, and for the host around it, for the command given:
# - the cable: a socat pseudo-terminal pair; the program's end is /dev/ttyUSB0, a name that
#   My.Computer.Ports.SerialPortNames lists, and the clock's end is $VFD_CLOCK_END;
# - the adapter's modem lines: modem-lines.c, built here with gcc and loaded with LD_PRELOAD;
# - a display: Xvfb, through xvfb-run, when there is no DISPLAY.
# It runs the command with VFD_PORT and VFD_CLOCK_END set, and ends the pair when it returns.
set -e
[ -n "$DISPLAY" ] || exec xvfb-run -a "$0" "$@"
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$here/obj"
gcc -shared -fPIC -O2 -o "$here/obj/modem-lines.so" "$here/modem-lines.c" -ldl
export VFD_PORT=/dev/ttyUSB0 VFD_CLOCK_END=${VFD_CLOCK_END:-/tmp/vfdclock-end}
rm -f "$VFD_PORT" "$VFD_CLOCK_END"
socat pty,link=$VFD_PORT,raw,echo=0 pty,link=$VFD_CLOCK_END,raw,echo=0 &
trap "kill $!" EXIT
while [ ! -e "$VFD_PORT" ] || [ ! -e "$VFD_CLOCK_END" ]; do sleep 0.1; done
LD_PRELOAD=$here/obj/modem-lines.so "$@"
