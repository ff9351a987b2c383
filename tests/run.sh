#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, starts the SQL Server stand-in and runs the
# tests under Mono with Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
SQLSTUB_RESET=1 bash stubs/sqlserver/start.sh
dotnet build tests/solsavo.Tests -c Release -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/solsavo.Tests/bin/Release/net48/solsavo.Tests.dll -noshadow -parallel none -xml /tmp/solsavo-tests.xml
rc=$?
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('/tmp/solsavo-tests.xml').getroot().find('assembly')
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {int(a.get('skipped'))} skipped")
PY
exit $rc
