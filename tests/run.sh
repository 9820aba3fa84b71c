#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono in an X display (xvfb-run),
# with the mesh monitor stand-in on the serial line (stubs/monitor-line.sh) when it is there.
set -eo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
cd "$top"
dotnet build tests/MeshMonitorUtility.Tests.vbproj -nologo -v q
runner=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
line=()
[ -x stubs/monitor-line.sh ] && line=("$top/stubs/monitor-line.sh" -l /tmp/w2mm-monitor.log --)
cd tests/bin/Debug/net48
set +e
"${line[@]}" xvfb-run -a -s "-screen 0 1400x1000x24" mono "$runner" MeshMonitorUtility.Tests.dll --noresult --workers=0 --inprocess "$@" | tee /tmp/w2mm-tests.log
code=${PIPESTATUS[0]}
summary=$(grep -m1 "Test Count:" /tmp/w2mm-tests.log)
passed=$(echo "$summary" | sed -n 's/.*Passed: \([0-9]*\).*/\1/p')
failed=$(echo "$summary" | sed -n 's/.*Failed: \([0-9]*\).*/\1/p')
echo "tests: ${passed:-0} passed, ${failed:-0} failed"
exit $code
