#!/usr/bin/env bash
# Builds T4 Viewer if needed, seeds the registry stand-in and starts the program on $DISPLAY.
set -e
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/T4Viewer.exe ] || dotnet build src/T4Viewer.vbproj -v q -nologo
bash stubs/seed-registry.sh
# Printer stand-in: a PDF printer, when Debian's cups and printer-driver-cups-pdf are installed.
if command -v cupsd >/dev/null && [ -x /usr/lib/cups/backend/cups-pdf ]; then
    pgrep -x cupsd >/dev/null || cupsd || true
    lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd || true
    lpstat -d 2>/dev/null | grep -q PDF || lpadmin -d PDF || true
fi
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
exec mono src/bin/Debug/net48/T4Viewer.exe "$@"
