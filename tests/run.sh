#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono inside Xvfb; the last line is "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build -nologo -v q YD6021.Tests.vbproj || exit 1
cd bin/Debug/net48
rm -f results.xml
MONO_IOMAP=all timeout 900 xvfb-run -a mono xunit.console.exe YD6021.Tests.dll -noappdomain -parallel none -xml results.xml
rc=$?
[ -f results.xml ] || { echo "0 passed, 1 failed"; exit 1; }
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse("results.xml").getroot().find("assembly")
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
exit $rc
