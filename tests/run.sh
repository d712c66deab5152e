#!/bin/bash
# Builds every part in SytaVan.sln and runs the tests under Mono; ends with "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
dotnet build SytaVan.sln -nologo -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
set +e
rm -f out/test-results.xml
MONO_IOMAP=all xvfb-run -a mono "$runner" out/SytaVan.Tests.dll -xml out/test-results.xml "$@"
rc=$?
# Mono now and then aborts in libgdiplus's native code (no managed stack): one more run then.
if [ $rc -ge 128 ] && [ ! -s out/test-results.xml ]; then
  echo "The test runner died by signal $((rc - 128)); running the tests once more."
  MONO_IOMAP=all xvfb-run -a mono "$runner" out/SytaVan.Tests.dll -xml out/test-results.xml "$@"
  rc=$?
fi
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('out/test-results.xml').getroot().find('assembly')
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {int(a.get('skipped'))} skipped")
PY
exit $rc
