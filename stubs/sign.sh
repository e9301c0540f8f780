#!/usr/bin/env bash
# Stand-in for the LED cross sign (a device); not part of LEDCross. Builds ptyfix.so (it lets
# Mono's SerialPort open a pseudo-terminal; run the program with LD_PRELOAD set to it) and the
# SignStandIn program, then links COM1 in DIR to a new stand-in in the background, ending any
# earlier one there. The stand-in's printout goes to standard error and DIR/sign.log.
# Usage: stubs/sign.sh build | stubs/sign.sh [DIR [signs [password [serial key]]]]
set -e
here=$(cd "$(dirname "$0")" && pwd)
[ "$here/ptyfix.so" -nt "$here/ptyfix.c" ] || gcc -shared -fPIC -o "$here/ptyfix.so" "$here/ptyfix.c" -ldl
[ "$here/SignStandIn/bin/Debug/net48/SignStandIn.exe" -nt "$here/SignStandIn/SignStandIn.vb" ] || dotnet build "$here/SignStandIn" -nologo -v q >/dev/null
[ "${1:-}" = build ] && exit 0
dir=${1:-$here/../src/bin/Debug/net48}
shift || true
mkdir -p "$dir"
cd "$dir"
pkill -f "link=$PWD/COM1" || true
rm -f COM1
socat "pty,raw,echo=0,link=$PWD/COM1" EXEC:"$(echo mono "$here/SignStandIn/bin/Debug/net48/SignStandIn.exe" "$@")" 2> >(tee -a sign.log >&2) &
for i in $(seq 50); do [ -e COM1 ] && break; sleep 0.1; done
