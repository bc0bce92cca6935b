#!/usr/bin/env bash
# Builds the program and its tests, starts the servers with a freshly loaded database and runs the
# tests (tests/) with the xunit console runner under mono (arguments go to the runner, e.g. -class X). Its last line reads "N passed, N failed".
set -u
here=$(cd "$(dirname "$0")/.." && pwd); cd "$here"
mkdir -p .run
REQUIS_RELOAD_DB=1 bash scripts/services.sh start mariadb tds ftp smtp || { echo "0 passed, 1 failed"; exit 1; }
if ! dotnet build -nologo -v q tests/REQUISICIONES.Tests.vbproj -o .run/tests >.run/test-build.log 2>&1; then
  grep -E "error" .run/test-build.log | sort -u | head -80; echo "0 passed, 1 failed"; exit 1
fi
. scripts/env.sh
mkdir -p "$here/.run/tests/C:/requisitions"   # the runner works in the tests' folder: the print folder of env.sh, there too
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd "$run/cwd" && timeout 1800 mono "$runner" "$here/.run/tests/REQUISICIONES.Tests.dll" -parallel none -noshadow "$@" 2>&1 | tee "$run/test.log"
sum=$(grep -E "Total: [0-9]+" "$run/test.log" | tail -1)
tot=$(echo "$sum" | sed -E 's/.*Total: ([0-9]+).*/\1/'); fail=$(echo "$sum" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
err=$(echo "$sum" | sed -E 's/.*Errors: ([0-9]+).*/\1/'); skip=$(echo "$sum" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
[ -n "$sum" ] || { echo "0 passed, 1 failed"; exit 1; }
fail=$((fail + err)); pass=$((tot - fail - skip))
echo "$pass passed, $fail failed"
[ "$fail" -eq 0 ] && [ "$pass" -gt 0 ]
