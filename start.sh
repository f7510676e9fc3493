#!/bin/bash
# Starts the program as a user would (./start.sh), or the library example (./start.sh example):
# builds it, loads the Windows API stand-in, makes $COM_PORTS/COM1 a loopback device with socat
# and runs it under Mono, on the current display or under Xvfb where there is none.
set -e
cd "$(dirname "$0")"
[ -n "$DISPLAY" ] || exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" "$0" "$@"
if [ "$1" = example ]; then
	project=example/Example.vbproj program=example/bin/Debug/net48/Example.exe
else
	project=001_part/src/ConverterForm.csproj program=001_part/src/bin/Debug/net48/ConverterForm.exe
fi
dotnet build "$project" -v q -nologo
. stubs/win32/load.sh
export COM_PORTS=${COM_PORTS:-$(mktemp -d)}
socat pty,raw,echo=0,link="$COM_PORTS/COM1" EXEC:cat &
socat=$!
trap 'kill $socat' EXIT
while [ ! -e "$COM_PORTS/COM1" ]; do sleep 0.1; done
mono "$program"
