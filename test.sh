#!/usr/bin/env bash
# Builds everything, serves the portal on fresh sample data, runs the tests, then stops the portal.
set -euo pipefail
status=0
root=$(cd "$(dirname "$0")" && pwd)
bash "$root/start.sh"
trap 'bash "$root/start.sh" stop' EXIT
mysql < "$root/db/data.sql"
dotnet build "$root/tests/Tests.vbproj" -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" "$root/tests/bin/Debug/net48/Tests.dll" \
    | tee "$root/.run/tests.log" || status=$?
# The closing line in the plain form: N passed, N failed.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' "$root/.run/tests.log" \
    | awk '{ print "tests: " $1 - $2 - $3 " passed, " $2 + $3 " failed" }'
exit $status
