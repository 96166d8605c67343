#!/usr/bin/env bash
# Builds every part and runs the tests (xunit under mono, in a virtual display). Needs MariaDB on 127.0.0.1
# with the test user of .ci/testdb.sql (.ci/run sets both up). Extra arguments go to xunit.console (e.g. -class X).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Torrivex.slnx
export MONO_IOMAP=all
# The tests' Application.StartupPath is the runner's folder: a copy of the runner in tests/bin keeps the files they
# write there out of the package cache, and apart for each checkout.
cache="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net452"
mkdir -p tests/bin/runner
cp "$cache"/*.exe "$cache"/*.dll "$cache"/*.config tests/bin/runner/
runner=tests/bin/runner/xunit.console.exe
log=$(mktemp)
status=0
xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.exe -noshadow "$@" 2>&1 | tee "$log" || status=$?
total=$(sed -n 's/.*Tests *Total: \([0-9]*\).*/\1/p' "$log" | tail -1)
failed=$(sed -n 's/.*Total: [0-9]*, Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2/p' "$log" | tail -1 | awk '{print $1+$2}')
rm -f "$log"
if [ -z "$total" ]; then echo "the test runner gave no summary"; exit 1; fi
echo "$((total - failed)) passed, $failed failed"
[ "$failed" -eq 0 ] && exit "$status"
exit 1
