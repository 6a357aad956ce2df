#!/usr/bin/env bash
# Builds T4 Viewer if needed, seeds the registry stand-in and starts the program on $DISPLAY.
set -e
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/T4Viewer.exe ] || dotnet build src/T4Viewer.vbproj -v q -nologo
bash stubs/seed-registry.sh
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
exec mono src/bin/Debug/net48/T4Viewer.exe "$@"
