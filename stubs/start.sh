#!/usr/bin/env bash
# Builds the viewer if needed and starts it under Mono (inside xvfb-run where no display is set).
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
exe=$top/src/bin/Debug/net48/CHG4S.exe
[ -f "$exe" ] || dotnet build "$top/src/CHG4S.vbproj" -nologo -v q
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1024x768x24" mono "$exe"; fi
