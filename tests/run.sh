#!/usr/bin/env bash
# Builds the program and its tests, reloads the database with the sample rows (stubs/start-database.sh
# --fresh), and runs the tests with Mono under Xvfb. Ends with the line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
bash stubs/start-database.sh --fresh
dotnet build tests/DALVIVIO.Tests/DALVIVIO.Tests.vbproj -nologo -v q
out=tests/DALVIVIO.Tests/bin/Debug/net48
export MONO_IOMAP=all
rc=0
xvfb-run -a mono "$out/xunit.console.exe" "$out/DALVIVIO.Tests.dll" -parallel none -noshadow -xml "$out/results.xml" || rc=$?
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
exit $rc
