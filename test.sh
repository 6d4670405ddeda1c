#!/usr/bin/env bash
# Builds every part, starts the stand-ins of stubs/ and runs all tests under Mono, on a virtual
# display (Xvfb) when there is none (stubs/up.sh).
# The last line it prints is "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build FacturacionElectronica.slnx -nologo -v q || exit 1
# The tests' own stand-ins, on ports apart from those of start.sh.
export TDS_PORT=14331 API_PORT=5081
source stubs/up.sh tests/FacturacionElectronica.Tests/bin/Debug/net48
salida=$(mktemp)
MONO_IOMAP=all dotnet test tests/FacturacionElectronica.Tests --no-build -nologo 2>&1 | tee "$salida"
estado=${PIPESTATUS[0]}
resumen=$(grep -E "^(Passed|Failed)!" "$salida" | tail -n 1)
rm -f "$salida"
aprobados=$(sed -nE 's/.*Passed: *([0-9]+).*/\1/p' <<<"$resumen")
fallidos=$(sed -nE 's/.*Failed: *([0-9]+),.*/\1/p' <<<"$resumen")
echo "${aprobados:-0} passed, ${fallidos:-0} failed"
[ "$estado" -eq 0 ] && [ -n "$resumen" ]
