#!/usr/bin/env bash
# Builds every project of Parts.sln and runs the xunit tests under Mono (windows under Xvfb).
# Prints the closing line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Parts.sln -nologo -v:q -clp:NoSummary || { echo "build failed"; exit 1; }
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe)
rm -f tests/PartsTests/bin/parts-tests.xml
export TMPDIR=$(mktemp -d) # the test run's own temp folder, removed after it
timeout 1800 xvfb-run -a mono "$runner" tests/PartsTests/bin/Debug/net48/PartsTests.dll -noappdomain -parallel none -xml tests/PartsTests/bin/parts-tests.xml
rc=$?
rm -rf "$TMPDIR" "${TMPDIR^^}" # and the upper-cased copy the lock files are written under (lookupLockFile)
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('tests/PartsTests/bin/parts-tests.xml').getroot().find('assembly')
passed = int(a.get('passed')); failed = int(a.get('failed')) + int(a.get('errors', 0))
print(f"{passed} passed, {failed} failed")
PY
exit $rc
