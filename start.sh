#!/usr/bin/env bash
# Starts the program as the README says: builds it and the stand-in device bus, starts the bus with the
# relays given (one sample SVA relay at node 0 by default), puts the browser and PDF reader stand-ins
# first on PATH, and runs the program under Xvfb with a window manager when no display is set.
#   ./start.sh [node file.dgt loglength ...]
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
dotnet build "$top/src/fenviRio.vbproj" -nologo -v q -clp:ErrorsOnly
dotnet build "$top/stubs/DeviceBus/DeviceBus.vbproj" -nologo -v q -clp:ErrorsOnly
export LANG=es_ES.UTF-8 MONO_IOMAP=all PATH="$top/stubs:$PATH"
[ $# -gt 0 ] || set -- 0 "$top/config/SVA93A0vv230_Prg0.dgt" 8
mono "$top/stubs/DeviceBus/bin/DeviceBus.exe" "$@" &
bus=$!
trap 'kill $bus 2>/dev/null' EXIT
if [ -n "${DISPLAY:-}" ]; then
  mono "$top/bin/fenviRio.exe"
else
  xvfb-run -a -s "-screen 0 1280x1024x24" sh -c 'openbox & mono "$0"' "$top/bin/fenviRio.exe"
fi
