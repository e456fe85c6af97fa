#!/usr/bin/env bash
# Builds the form and its tests, starts MariaDB, loads the sample database and runs the tests
# under Xvfb. Ends with a line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=C.UTF-8
service mariadb start >/dev/null
bash db/setup.sh
dotnet build tests/MODOESLSUPDT.Tests -nologo -v q
runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
xvfb-run -a mono "$runner" tests/MODOESLSUPDT.Tests/bin/Debug/net48/MODOESLSUPDT.Tests.dll | tee /tmp/xunit.out
status=${PIPESTATUS[0]}
set -e
total=$(grep -oE 'Total: [0-9]+' /tmp/xunit.out | grep -oE '[0-9]+' | tail -1)
failed=$(grep -oE 'Failed: [0-9]+' /tmp/xunit.out | grep -oE '[0-9]+' | tail -1)
errors=$(grep -oE 'Errors: [0-9]+' /tmp/xunit.out | grep -oE '[0-9]+' | tail -1)
echo "tests: $((total - failed)) passed, $((failed + errors)) failed"
[ "$status" -eq 0 ] && [ "${total:-0}" -gt 0 ]
