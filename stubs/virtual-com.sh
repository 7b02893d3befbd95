#!/usr/bin/env bash
# Stand-in for a virtual null-modem pair (as com0com gives on Windows): two linked
# pseudo-terminals from socat, /dev/ttyS90 and /dev/ttyS91, so that SerialPort.GetPortNames
# lists them. It also builds stubs/libptyioctl.so, which Mono's SerialPort needs to open them:
#   LD_PRELOAD=$PWD/stubs/libptyioctl.so mono ...
# Run as root from the project's root; the pair runs in the background until it is killed.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
gcc -shared -fPIC -O2 -o "$here/libptyioctl.so" "$here/ptyioctl.c" -ldl
rm -f /dev/ttyS90 /dev/ttyS91
socat pty,raw,echo=0,link=/dev/ttyS90 pty,raw,echo=0,link=/dev/ttyS91 &
for i in $(seq 50); do [ -e /dev/ttyS90 ] && [ -e /dev/ttyS91 ] && exit 0; sleep 0.1; done
echo "the virtual port pair did not start" >&2
exit 1
