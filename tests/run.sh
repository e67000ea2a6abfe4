#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under a virtual display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/BeadDesigner.Tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" tests/bin/Debug/net48/BeadDesigner.Tests.dll
