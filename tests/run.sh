#!/usr/bin/env bash
# Builds the program and its tests, lays out a fresh folder as the program expects it (bin\ beside
# config\, ajuda\ and log\) and runs the tests there under Xvfb with xunit's console runner.
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/tests/fenviRio.Tests.vbproj" -nologo -v q -clp:ErrorsOnly
run=$(mktemp -d /tmp/fenviRio-tests.XXXXXX)
mkdir -p "$run/bin" "$run/log"
for d in config ajuda; do [ -d "$top/$d" ] && cp -r "$top/$d" "$run/"; done
rm -f "$run/config/config.dgt"
cp "$top"/tests/bin/Debug/net48/* "$run/bin/"
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* "$run/bin/"
cd "$run"
LANG=es_ES.UTF-8 MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
  timeout 1800 mono bin/xunit.console.exe bin/fenviRio.Tests.dll -noappdomain -parallel none -xml "$run/results.xml" "$@" || true
# The runner's exit code also counts the program's own thread ending with the process, so the
# results file decides.
count() { sed -n "s/.*<assembly .* $1=\"\([0-9]*\)\".*/\1/p" "$run/results.xml" 2>/dev/null || true; }
passed=$(count passed); failed=$(count failed); errors=$(count errors)
echo "${passed:-0} passed, ${failed:-0} failed"
[ -n "$passed" ] && [ "$passed" -gt 0 ] && [ "$failed" = 0 ] && [ "$errors" = 0 ]
