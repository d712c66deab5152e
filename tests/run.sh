#!/bin/bash
# Builds every part in SytaVan.sln and runs the tests under Mono; ends with "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
dotnet build SytaVan.sln -nologo -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
dll="$PWD/out/SytaVan.Tests.dll"
# Runs the tests. After a native abort Mono's crash reporter may hang ("Telemetry Dumper"): a watchdog ends the
# runner then, so that it counts as died by a signal.
runtests() {
  rm -f out/test-results.xml out/test-output.txt
  ( until grep -q "Native Crash Reporting" out/test-output.txt 2>/dev/null; do sleep 5; done
    sleep 30; pkill -9 -f "^mono .*xunit.console.exe $dll" ) &
  local watchdog=$!
  MONO_IOMAP=all xvfb-run -a mono "$runner" "$dll" -xml out/test-results.xml "$@" 2>&1 | tee out/test-output.txt
  rc=${PIPESTATUS[0]}
  kill $watchdog 2>/dev/null
}
set +e
runtests "$@"
# Mono now and then aborts in libgdiplus's native code (no managed stack): the tests run again then, twice at most.
for again in 1 2; do
  [ $rc -ge 128 ] && [ ! -s out/test-results.xml ] || break
  echo "The test runner died by signal $((rc - 128)); running the tests once more."
  # The test cut short may have left its rows: the database is loaded anew first, where this user may (as CI's root).
  [ "$(id -u)" = 0 ] && bash db/setup.sh >/dev/null
  runtests "$@"
done
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('out/test-results.xml').getroot().find('assembly')
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {int(a.get('skipped'))} skipped")
PY
exit $rc
