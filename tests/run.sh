#!/usr/bin/env bash
# Builds the program, the device stand-in and the tests, starts the stand-in's serial line
# (meters 11-14 on ELMENIA_PORT, /dev/ttyACM0 by default) and runs every test under Xvfb.
# The last line is "N passed, N failed"; the exit code is non-zero when a test fails.
set -u
cd "$(dirname "$0")/.."
export ELMENIA_PORT=${ELMENIA_PORT:-/dev/ttyACM0} MONO_IOMAP=all
# the program's user settings start from their defaults on every run
export XDG_DATA_HOME=$(mktemp -d)
dotnet build tests/MelsaNia.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly || exit 1
eval "$(bash stubs/serial-line.sh "$ELMENIA_PORT" 11 12 13 14)" || exit 1
trap 'bash stubs/serial-line.sh stop "$ELMENIA_PORT"' EXIT
runner=$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -name xunit.console.exe | head -1)
log=$(mktemp)
xvfb-run -a mono "$runner" tests/bin/Release/net48/MelsaNia.Tests.dll -parallel none -noshadow ${XUNIT_ARGS:-} | tee "$log"
rc=${PIPESTATUS[0]}
read -r total errors failed skipped < <(sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$log" | tail -1)
rm -f "$log"
[ -n "${total:-}" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ "$rc" -eq 0 ] && [ $((errors + failed)) -eq 0 ]
