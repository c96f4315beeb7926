#!/bin/bash
# Stand-in serial cable for the RFID reader module (a device, not rebuilt): socat joins two
# pseudo-terminals. The program's end is linked as /dev/ttyUSB<n>, where Mono's port list shows
# it; the module's end is a link in a temporary folder. Runs the command given with both ends in
# RFID_PORT and RFID_MODULE and with ptyshim.c preloaded, then stops socat.
# Usage: stubs/cable.sh COMMAND [ARGUMENT...]
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
work=$(mktemp -d)
n=0
while [ -e /dev/ttyUSB$n ] || [ -L /dev/ttyUSB$n ]; do n=$((n + 1)); done
export RFID_PORT=/dev/ttyUSB$n RFID_MODULE=$work/module
gcc -shared -fPIC -o "$work/ptyshim.so" "$here/ptyshim.c" -ldl
socat pty,raw,echo=0,link="$RFID_PORT" pty,raw,echo=0,link="$RFID_MODULE" &
socat_pid=$!
trap 'kill $socat_pid 2>/dev/null; rm -rf "$work"' EXIT
while [ ! -e "$RFID_PORT" ] || [ ! -e "$RFID_MODULE" ]; do sleep 0.1; done
# Holding both ends open keeps socat running while the program or the module closes and reopens
# its end.
exec 3<>"$RFID_PORT" 4<>"$RFID_MODULE"
LD_PRELOAD=$work/ptyshim.so "$@"
