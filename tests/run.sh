#!/usr/bin/env bash
# Builds the program, the device stand-in and the tests, and runs every test class under Xvfb in a
# process of its own against a fresh stand-in line (meters 11-14 on ELMENIA_PORT, /dev/ttyACM0 by
# default), so that no class sees the program or meter state another class left.
# The last line is "N passed, N failed"; the exit code is non-zero when a test fails.
set -u
cd "$(dirname "$0")/.."
export ELMENIA_PORT=${ELMENIA_PORT:-/dev/ttyACM0} MONO_IOMAP=all
dotnet build tests/MelsaNia.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly || exit 1
runner=$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -name xunit.console.exe | head -1)
# One X display for every class (a free number; -noreset, since a server resetting after its last client refuses the next).
for n in $(seq 90 199); do [ -e /tmp/.X$n-lock ] || [ -e /tmp/.X11-unix/X$n ] || break; done
Xvfb :$n -screen 0 1280x1024x24 -nolisten tcp -noreset >/dev/null 2>&1 & xvfb=$!
export DISPLAY=:$n
for _ in $(seq 100); do [ -e /tmp/.X11-unix/X$n ] && break; sleep 0.1; done
trap 'bash stubs/serial-line.sh stop "$ELMENIA_PORT"; kill $xvfb' EXIT
passed=0 failed=0 log=$(mktemp)
for class in $(sed -n 's/^Public Class \([A-Za-z]*\).*/\1/p' tests/*.vb); do
    # the program's user settings start from their defaults
    export XDG_DATA_HOME=$(mktemp -d)
    eval "$(bash stubs/serial-line.sh "$ELMENIA_PORT" 11 12 13 14)" || exit 1
    # Without an app domain of its own a class is spared Mono's finalization time-out at unload;
    # the About box test needs one, since My.Application.Info reads the domain's entry assembly.
    domain=-noappdomain; [ "$class" = MainWindowTests ] && domain=
    mono "$runner" tests/bin/Release/net48/MelsaNia.Tests.dll -parallel none -noshadow $domain -class "MelsaNia.Tests.$class" ${XUNIT_ARGS:-} | tee "$log"
    read -r total errors fails skipped < <(sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$log" | tail -1)
    if [ -z "${total:-}" ]; then failed=$((failed + 1)); continue; fi
    passed=$((passed + total - errors - fails - skipped)) failed=$((failed + errors + fails))
    bash stubs/serial-line.sh stop "$ELMENIA_PORT"
    rm -rf "$XDG_DATA_HOME"
done
rm -f "$log"
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
