#!/usr/bin/env bash
# Builds every project of Suite.sln and runs all tests: the serial-line stand-in is built and preloaded, and the
# WinForms tests run under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/ptyline/libptyline.so stubs/ptyline/ptyline.c -ldl
export MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/ptyline/libptyline.so"
xvfb-run -a dotnet test Suite.sln
