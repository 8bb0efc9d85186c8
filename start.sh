#!/usr/bin/env bash
# Builds, sets up the machine, starts the stand-ins and starts the program in /LANDANIX.
set -euo pipefail
repo=$(cd "$(dirname "$0")" && pwd)
app=${LANDANIX_APP:-/LANDANIX}
export SRCH_STANDINS=${SRCH_STANDINS:-/tmp/srch-standins} MONO_IOMAP=all
bash "$repo/stubs/standins" machine
dotnet build "$repo/stubs/Servers/Servers.vbproj" -nologo -v q
dotnet build "$repo/src/SRCHTaskbar.vbproj" -nologo -v q
[ -f "$SRCH_STANDINS/pids" ] && kill $(cat "$SRCH_STANDINS/pids") 2>/dev/null || true
bash "$repo/stubs/standins" start "$SRCH_STANDINS"
[ -d "$app" ] || bash "$repo/stubs/standins" install "$app"
cd "$app"
if [ -n "${DISPLAY:-}" ]; then mono SR-CH-Taskbar.exe; else xvfb-run -a mono SR-CH-Taskbar.exe; fi
