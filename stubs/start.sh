#!/usr/bin/env bash
# Starts the viewer under Mono with the stand-in devices: builds what is missing, makes a socat
# pseudo-terminal pair for port 1 (charger), 2 (meter) and 3 (thermometer), replays the example
# files on them and points the serial-port stand-in at the pairs (CHG4S_COMPORTS). Runs inside
# xvfb-run where no display is set. Leaves nothing running when the viewer closes.
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
exe=$top/src/bin/Debug/net48/CHG4S.exe
device=$top/stubs/Device/bin/Debug/net48/Device.exe
[ -f "$exe" ] || dotnet build "$top/src/CHG4S.vbproj" -nologo -v q -clp:ErrorsOnly
[ -f "$device" ] || dotnet build "$top/stubs/Device/Device.vbproj" -nologo -v q -clp:ErrorsOnly
dir=${CHG4S_DEVICES:-${TMPDIR:-/tmp}/chg4s}
mkdir -p "$dir"
pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT
for n in 1 2 3; do
  rm -f "$dir/COM$n" "$dir/dev$n"
  socat pty,raw,echo=0,link="$dir/COM$n" pty,raw,echo=0,link="$dir/dev$n" & pids+=($!)
done
for n in 1 2 3; do
  for _ in $(seq 50); do [ -e "$dir/dev$n" ] && break; sleep 0.1; done
done
mono "$device" "$dir/dev1" "$top/stubs/charge.txt" & pids+=($!)
mono "$device" "$dir/dev2" "$top/stubs/meter.txt" hex >/dev/null & pids+=($!)
mono "$device" "$dir/dev3" "$top/stubs/thermometer.txt" hex >/dev/null & pids+=($!)
export CHG4S_COMPORTS="$dir/COM{0}"
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1024x768x24" mono "$exe"; fi
