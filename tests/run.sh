#!/bin/sh
# Builds the program and its tests, then runs the tests under Mono and a virtual display.
# The tests get a HOME of their own: settings (Mono's registry) and C:\CALRODOR start fresh.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/NorleNo.Tests.vbproj -nologo -v q
RUNNER="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
HOME=$(mktemp -d) xvfb-run -a -s "-screen 0 1280x1024x24" mono "$RUNNER" tests/bin/Debug/net48/NorleNo.Tests.dll -noshadow -parallel none "$@"
