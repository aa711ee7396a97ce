#!/usr/bin/env bash
# Installs what a new Debian machine lacks (run as root), builds the program, the stand-ins and the
# tests, and runs every test under Xvfb. Ends with a line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export DEBIAN_FRONTEND=noninteractive
apt-get update -qq >/dev/null && apt-get install -y -qq mono-runtime mono-devel libmono-system-windows-forms4.0-cil \
    libmono-system-configuration4.0-cil libmono-system-xml-linq4.0-cil xvfb xauth fonts-noto-cjk >/dev/null || exit 1
dotnet build tests/MakeExcelTool1.Tests.vbproj -c Release -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# The program keeps its settings and looks for the desktop under HOME: the tests get a HOME of their own.
testhome=$(mktemp -d)
mkdir -p "$testhome/Desktop"
log=$(mktemp)
# The run is bounded (a normal one takes a few minutes, a slow machine more); each test's start and
# end go to the log only, so a run that is stopped names the test it stopped in.
HOME="$testhome" xvfb-run -a -s "-screen 0 1280x1024x24" \
    timeout 3600 mono "$runner" "$PWD/tests/bin/Release/net48/MakeExcelTool1.Tests.dll" -noshadow -parallel none -verbose 2>&1 \
    | tee "$log" | grep -v -E '\[(STARTING|FINISHED)\]'
totals=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$log" | tail -n 1)
read -r total errors failed skipped <<<"$(echo "$totals" | tr -cd '0-9 ' | tr -s ' ')"
if [ -z "${total:-}" ]; then
    echo "stopped in: $(grep '\[STARTING\]' "$log" | tail -n 1 | sed 's/^ *//')"
    echo "0 passed, 1 failed"; exit 1
fi
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ "$((errors + failed))" -eq 0 ]
