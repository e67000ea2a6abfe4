#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under a virtual display.
# Each test runs in a process of its own: the program has one UI thread, and under Mono the
# windows of several runs in one process disturb one another.
set -euo pipefail
cd "$(dirname "$0")/.."
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1024x768x24" bash "$0" "$@"; fi
dotnet build tests/BeadDesigner.Tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
passed=0
failed=0
for file in tests/*Tests.vb; do
    class=$(basename "$file" .vb)
    for test in $(grep -A1 "<Fact>" "$file" | grep -oP "Public Sub \K\w+"); do
        if timeout 300 mono --debug "$runner" tests/bin/Debug/net48/BeadDesigner.Tests.dll -nologo -method "BeadDesigner.Tests.$class.$test"; then
            passed=$((passed + 1))
        else
            failed=$((failed + 1))
            echo "FAILED: $class.$test"
        fi
    done
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
