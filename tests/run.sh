#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual display.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/T4Viewer.Tests.vbproj -v q -nologo
bash stubs/seed-registry.sh
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export MONO_IOMAP=all HOME=$(mktemp -d)
timeout 1200 xvfb-run -a -s "-screen 0 1600x1000x24" mono $runner tests/bin/Debug/net48/T4Viewer.Tests.dll "$@"
