#!/bin/bash
# The start command: runs KeirinCommander2 under Mono against the stand-ins in stubs/.
#   bash stubs/start.sh
# Builds the program and the stand-ins when they are not built yet, starts the licence server
# stand-in (http://127.0.0.1:8812/, always refuses) and the racing site stand-in
# (http://127.0.0.1:8811/pc/json, the day 2024-05-29) and an X display (Xvfb :99) when there is
# none. The stand-ins stop when the program ends.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
APP="$ROOT/KeirinCommander2/bin/Debug/net48/KeirinCommander2.exe"
JP="$ROOT/stubs/KeirinJPServer/bin/Debug/net48/KeirinJPServer.exe"
LICENCE="$ROOT/stubs/LicenseServer/bin/Debug/net48/LicenseServer.exe"

if [ ! -f "$APP" ] || [ ! -f "$JP" ] || [ ! -f "$LICENCE" ]; then
    for p in KeirinCommander2/KeirinCommander2.vbproj stubs/KeirinJPServer/KeirinJPServer.vbproj stubs/LicenseServer/LicenseServer.vbproj; do
        dotnet build "$ROOT/$p"
    done
fi

PIDS=()
trap 'kill "${PIDS[@]}" 2>/dev/null' EXIT

if [ -z "$DISPLAY" ]; then
    Xvfb :99 -screen 0 1920x1080x24 >/dev/null 2>&1 &
    PIDS+=($!)
    export DISPLAY=:99
    sleep 1
fi

mono "$LICENCE" &
PIDS+=($!)
mono "$JP" &
PIDS+=($!)
sleep 1

export MONO_IOMAP=all
cd "$(dirname "$APP")"
mono KeirinCommander2.exe "$@"
