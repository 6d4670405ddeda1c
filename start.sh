#!/usr/bin/env bash
# Builds the program, builds the demo database, starts the stand-ins of stubs/ and then the
# program under Mono; without a display it starts Xvfb on :99 first.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build FacturacionElectronica.slnx -nologo -v q
salida=005_FacturacionElectronica/src/bin/Debug/net48
source stubs/up.sh "$salida"
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    stand_ins+=($!)
    export DISPLAY=:99
    sleep 1
    echo "Virtual display: DISPLAY=:99"
fi
cd "$salida"
MONO_IOMAP=all mono FacturacionElectronica.exe
