#!/usr/bin/env bash
# Builds the program and starts it under Mono; without a display it starts Xvfb on :99 first.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build FacturacionElectronica.slnx -nologo -v q
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 1
    echo "Virtual display: DISPLAY=:99"
fi
cd 005_FacturacionElectronica/src/bin/Debug/net48
MONO_IOMAP=all exec mono FacturacionElectronica.exe
