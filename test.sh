#!/bin/bash
# Builds everything and runs all tests under Mono, with the Windows API stand-in loaded and a
# socat pty pair as the device: $COM_PORTS/COM1 is the port, $COM_PORTS/COM2 its far side.
set -eo pipefail
cd "$(dirname "$0")"
[ -n "$DISPLAY" ] || exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" "$0" "$@"
dotnet build SerialTerminal.slnx -v q -nologo
COM_PORTS=$(mktemp -d)
export COM_PORTS
socat pty,raw,echo=0,link="$COM_PORTS/COM1" pty,raw,echo=0,link="$COM_PORTS/COM2" &
socat=$!
trap 'kill $socat; rm -rf "$COM_PORTS"' EXIT
while [ ! -e "$COM_PORTS/COM2" ]; do sleep 0.1; done
. stubs/win32/load.sh
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe
status=0
for t in ConverterForm My Part3 Part4; do
	mono "$runner" --inprocess --work "$COM_PORTS" "tests/$t.Tests/bin/Debug/net48/$t.Tests.dll" | tee -a "$COM_PORTS/log" || status=1
done
# the closing line: all runs' counts together
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2/p' "$COM_PORTS/log" |
	awk '{ p += $1; f += $2 } END { printf "%d passed, %d failed\n", p, f }'
exit $status
