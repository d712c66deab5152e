#!/bin/bash
# Builds every part in SytaVan.sln and runs the tests under Mono; ends with "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
dotnet build SytaVan.sln -nologo -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
dll="$PWD/out/SytaVan.Tests.dll"
# Runs the tests (xml: the results' file). After a native abort Mono's crash reporter may hang ("Telemetry Dumper"):
# a watchdog ends the runner then, so that it counts as died by a signal; so too a runner still going after 20 minutes.
runtests() {
  local xml=$1; shift
  rm -f "$xml" out/test-output.txt
  ( for ((t = 0; t < 240; t++)); do grep -q "Native Crash Reporting" out/test-output.txt 2>/dev/null && break; sleep 5; done
    sleep 30; pkill -9 -f "^mono .*xunit.console.exe $dll" ) &
  local watchdog=$!
  MONO_IOMAP=all xvfb-run -a mono "$runner" "$dll" -xml "$xml" "$@" 2>&1 | tee out/test-output.txt
  rc=${PIPESTATUS[0]}
  kill $watchdog 2>/dev/null
}
# Mono now and then aborts in libgdiplus's native code (no managed stack), more often the longer one runner goes on
# and the more often it collects: a larger nursery, and the test classes run in groups, a runner each; a group whose
# runner died runs again, twice at most.
export MONO_GC_PARAMS=nursery-size=64m
if [ $# -gt 0 ]; then groups=("$*"); else
  mapfile -t classes < <(grep -l "<Fact" tests/*.vb | xargs sed -n 's/^\(Partial \)\?Public Class \([A-Za-z0-9_]*\).*/\2/p' | sort -u)
  groups=()
  for ((i = 0; i < ${#classes[@]}; i += 40)); do
    groups+=("$(printf -- '-class SytaVan.Tests.%s ' "${classes[@]:i:40}")")
  done
fi
set +e
final=0; n=0
for g in "${groups[@]}"; do
  n=$((n + 1))
  runtests out/test-results-$n.xml $g
  for again in 1 2; do
    [ $rc -ge 128 ] && [ ! -s out/test-results-$n.xml ] || break
    echo "The test runner died by signal $((rc - 128)); running these tests once more."
    # The test cut short may have left its rows: the database is loaded anew first, where this user may (as CI's root).
    [ "$(id -u)" = 0 ] && bash db/setup.sh >/dev/null
    runtests out/test-results-$n.xml $g
  done
  [ $rc -ne 0 ] && final=$rc
done
set -e
python3 - $n <<'PY'
import sys, xml.etree.ElementTree as ET
p = f = s = 0
for i in range(1, int(sys.argv[1]) + 1):
    a = ET.parse(f'out/test-results-{i}.xml').getroot().find('assembly')
    p += int(a.get('passed')); f += int(a.get('failed')) + int(a.get('errors', 0)); s += int(a.get('skipped'))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $final
