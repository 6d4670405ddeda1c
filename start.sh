#!/usr/bin/env bash
# Builds the program, builds the demo database, starts the stand-ins of stubs/ and then the
# program under Mono (with "ejemplo": the example of the Fecha box and the lookup dialog);
# without a display it starts Xvfb and a window manager first (stubs/up.sh).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build FacturacionElectronica.slnx -nologo -v q
salida=005_FacturacionElectronica/src/bin/Debug/net48 programa=FacturacionElectronica.exe
[ "${1:-}" = ejemplo ] && salida=examples/Ejemplo/bin/Debug/net48 programa=Ejemplo.exe
source stubs/up.sh "$salida"
cd "$salida"
MONO_IOMAP=all mono "$programa"
