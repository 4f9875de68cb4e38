#!/usr/bin/env bash
# Builds the program and its tests and runs the tests under Mono on a virtual display,
# against a fresh test database (h2554mh_test).
set -e
cd "$(dirname "$0")/.."
H2554MH_DB=h2554mh_test bash .ci/db.sh --reset
dotnet build tests/H2554MH.Tests.vbproj -v q -nologo
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')
out=tests/bin/Debug/net48
cp "$pkgs"xunit.runner.console/2.9.3/tools/net472/* "$out"/
cd "$out"
set +e
MONO_IOMAP=all timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe H2554MH.Tests.dll -parallel none -noshadow | tee /tmp/h2554mh-test.log
rc=${PIPESTATUS[0]}
set -e
line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' /tmp/h2554mh-test.log | tail -1)
if [ -n "$line" ]; then
    read -r total errors failed skipped <<<"$(echo "$line" | tr -dc '0-9 ,' | tr ',' ' ')"
    echo "$((total - errors - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
fi
exit $rc
