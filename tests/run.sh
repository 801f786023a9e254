#!/usr/bin/env bash
# Builds both parts, the driver stand-in and the tests, then runs the tests under Mono in Xvfb and
# closes with the runner's summary as "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v q || exit 1
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
output=$(mktemp)
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  bin/Debug/net48/Tests.dll -nologo | tee "$output"
status=${PIPESTATUS[0]}
summary=$(grep -E 'Total: [0-9]+' "$output" | tail -n 1)
rm -f "$output"
[ -n "$summary" ] || { echo "no test summary"; exit 1; }
count() { echo "$summary" | sed -E "s/.*$1: ([0-9]+).*/\1/"; }
total=$(count Total) failed=$(( $(count Failed) + $(count Errors) )) skipped=$(count Skipped)
echo "$((total - failed - skipped)) passed, $failed failed, $skipped skipped"
exit "$status"
