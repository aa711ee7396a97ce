#!/usr/bin/env bash
# Builds the program when needed and starts it, with an optional workbook path as its argument.
# Without a display it runs under Xvfb.
set -e
[ $# -gt 0 ] && set -- "$(realpath "$1")"
cd "$(dirname "$0")"
dotnet build src/MakeExcelTool1.vbproj -nologo -v q >/dev/null
exe=src/bin/Debug/net48/MakeExcelTool1.exe
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"; fi
