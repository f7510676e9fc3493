#!/bin/sh
# Builds the Windows API stand-in into stubs/win32/out: libkernel32.so (for LD_PRELOAD) and
# libshell32.so (for LD_LIBRARY_PATH).
set -e
cd "$(dirname "$0")"
mkdir -p out
gcc -shared -fPIC -O2 -Wall -o out/libkernel32.so kernel32.c
gcc -shared -fPIC -O2 -Wall -o out/libshell32.so shell32.c
