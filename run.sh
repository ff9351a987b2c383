#!/usr/bin/env bash
# Starts the SQL Server stand-in and the program (Mono; under Xvfb when no display is set).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash stubs/sqlserver/start.sh
dotnet build src -c Release -nologo -v q
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono src/bin/Release/net48/solsavo.exe; fi
exec mono src/bin/Release/net48/solsavo.exe
