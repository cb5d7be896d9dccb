#!/usr/bin/env bash
# Builds everything (parts, stand-ins, tests) and runs the xunit tests under Mono and Xvfb.
# Last line: "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build DALLAZO.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
export MONO_IOMAP=all
out=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" mono bin/tests/runner/xunit.console.exe bin/tests/Tests.dll -noappdomain -parallel none 2>&1 | tee "$out"
total=$(grep -oE 'Total: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
errors=$(grep -oE 'Errors: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
skipped=$(grep -oE 'Skipped: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
rm -f "$out"
failed=$((failed + errors))
echo "$((total - failed - skipped)) passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$total" -gt 0 ]
