#!/bin/bash
# Starts VFDClock as a user starts it, with the stand-ins from stubs/ on the other end: the cable,
# modem lines and display (link.sh), the clock (Clock/) and the DataReceived event (Launcher/).
set -e
cd "$(dirname "$0")/.."
for project in src stubs/Clock stubs/Launcher; do dotnet build -nologo -v q "$project"; done
exec stubs/link.sh bash -c 'mono stubs/Clock/bin/Debug/net48/Clock.exe "$VFD_CLOCK_END" & clock=$!
mono stubs/Launcher/bin/Debug/net48/Launcher.exe src/bin/Debug/net48/VFDClock.exe; kill $clock'
