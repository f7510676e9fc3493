# Sourced by the scripts: builds the Windows API stand-in into stubs/win32/out and loads it for
# the commands that follow: libkernel32.so with LD_PRELOAD (Mono sends kernel32.dll to the
# process's own symbols), libshell32.so found on LD_LIBRARY_PATH as shell32.dll.
win32=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
mkdir -p "$win32/out"
gcc -shared -fPIC -O2 -Wall -o "$win32/out/libkernel32.so" "$win32/kernel32.c"
gcc -shared -fPIC -O2 -Wall -o "$win32/out/libshell32.so" "$win32/shell32.c"
export LD_PRELOAD="$win32/out/libkernel32.so" LD_LIBRARY_PATH="$win32/out"
