#!/usr/bin/env bash
# Builds the program and its tests, runs the tests under mono and Xvfb, and ends with the line
# "N passed, N failed". Fails when a test fails or none ran.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/DallaRex.Tests.vbproj -nologo -v q || exit 1
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
out=tests/bin/Debug/net48
rm -f "$out/results.xml"
export MONO_IOMAP=all
xvfb-run -a mono --debug "$runner" "$out/DallaRex.Tests.dll" -parallel none -noshadow -xml "$out/results.xml" "$@"
total=$(grep -o 'total="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
errors=$(grep -o 'errors="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
skipped=$(grep -o 'skipped="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
failed=$(( ${failed:-0} + ${errors:-0} ))
passed=$(( ${total:-0} - failed - ${skipped:-0} ))
echo "${passed} passed, ${failed} failed"
[ "${total:-0}" -gt 0 ] && [ "$failed" -eq 0 ]
