#!/usr/bin/env bash
# Starts GarmeTro beside a stand-in for its hardware: socat makes a serial pair whose program end is
# /dev/ttyUSB0 (choose that port in the window), stubs/DimmerDevice answers at the other end in the
# foreground, and the pty shim is preloaded into both; stubs/fonts.conf gives the forms the font
# metrics they were laid out for; stubs/printer.sh gives it a PDF printer. Ends what it started
# when the stand-in ends.
#   stubs/run.sh chronosense|dynadimmer|programmer
set -euo pipefail
mode=${1:?usage: stubs/run.sh chronosense|dynadimmer|programmer}
here=$(cd "$(dirname "$0")" && pwd)
root=$(dirname "$here")
[ -f "$here/libptyshim.so" ] || gcc -shared -fPIC -o "$here/libptyshim.so" "$here/ptyshim.c" -ldl
"$here/printer.sh"
dotnet build -nologo -v q "$root/src/GarmeTro.vbproj" > /dev/null
dotnet build -nologo -v q "$here/DimmerDevice/DimmerDevice.vbproj" > /dev/null
socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link=/tmp/dimmer-device &
pids=$!
trap 'kill $pids 2> /dev/null' EXIT
for _ in $(seq 50); do [ -e /tmp/dimmer-device ] && break; sleep 0.1; done
export LD_PRELOAD="$here/libptyshim.so" FONTCONFIG_FILE="$here/fonts.conf"
(cd "$root/src/bin/Debug/net48" && exec mono GarmeTro.exe) &
pids="$pids $!"
mono "$here/DimmerDevice/bin/Debug/net48/DimmerDevice.exe" "$mode" /tmp/dimmer-device
