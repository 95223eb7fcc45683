#!/bin/bash
# Starts the MeSupport example: bash 003_MeSupport/example/run.sh message <text> [<notify type> <registry path>] | about | ports | driver
# Builds it and runs it under Mono, on $DISPLAY when set, else on Xvfb. For "ports" a pty is linked as COM3 in the
# working folder, where the WMI stand-in finds COM<n> entries, and the serial-line stand-in (ptyline) is preloaded.
set -e
here=$(cd "$(dirname "$0")" && pwd)
out=$here/bin/run
dotnet build "$here/MeSupport.Example.vbproj" -nologo -v q -o "$out" >&2
ptyline=$(cd "$here/../../stubs/ptyline" && pwd)
[ -f "$ptyline/libptyline.so" ] || gcc -shared -fPIC -O2 -o "$ptyline/libptyline.so" "$ptyline/ptyline.c" -ldl
cd "$out"
if [ "$1" = ports ]; then
    socat pty,raw,echo=0,link=COM3 pty,raw,echo=0,link=COM3.peer & trap "kill $! 2>/dev/null" EXIT
    while [ ! -e COM3 ]; do sleep 0.1; done
fi
display=(xvfb-run -a); [ -n "$DISPLAY" ] && display=()
MONO_IOMAP=all "${display[@]}" env LD_PRELOAD="$ptyline/libptyline.so" mono MeSupport.Example.exe "$@"
