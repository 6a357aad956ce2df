#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual display.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/T4Viewer.Tests.vbproj -v q -nologo
bash stubs/seed-registry.sh
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export MONO_IOMAP=all HOME=$(mktemp -d)
# Mono may crash finalizing forms after the run, so the runner's summary decides, not its exit code.
out=$(mktemp)
timeout 1200 xvfb-run -a -s "-screen 0 1600x1000x24" mono $runner tests/bin/Debug/net48/T4Viewer.Tests.dll -noappdomain "$@" 2>&1 | tee "$out" | grep -v "^  at \|^\s*at (wrapper" || true
summary=$(grep -o "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*" "$out" | tail -1)
[[ $summary =~ Total:\ ([0-9]+),\ Errors:\ ([0-9]+),\ Failed:\ ([0-9]+),\ Skipped:\ ([0-9]+) ]] || { echo "no test summary"; exit 1; }
total=${BASH_REMATCH[1]} errors=${BASH_REMATCH[2]} failed=${BASH_REMATCH[3]} skipped=${BASH_REMATCH[4]}
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"
[ "$((errors + failed))" = 0 ]
