#!/usr/bin/env bash
# Builds the program, the handler stand-in and the test project, then runs the tests under Mono
# and Xvfb. Prints "P passed, F failed" and exits non-zero on any failure or when no test ran.
set -uo pipefail
cd "$(dirname "$0")/.."
export LANG=C LC_ALL=C MONO_IOMAP=all
dotnet build tests/TorleLio.Tests.vbproj -nologo -v q || exit 1
dotnet build stubs/HandlerStandIn -nologo -v q || exit 1
gcc -shared -fPIC -o stubs/serialfix.so stubs/serialfix.c -ldl || exit 1
out=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" env LD_PRELOAD="$PWD/stubs/serialfix.so" mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe \
    tests/bin/Debug/net48/TorleLio.Tests.dll -parallel none "$@" 2>&1 | tee "$out"
line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$out" | tail -n 1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
total=${total:-0}; errors=${errors:-1}; failed=${failed:-0}; skipped=${skipped:-0}
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$total" -gt 0 ] && [ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]
