#!/usr/bin/env bash
# Builds the program, the stage stand-in and the tests, then runs every test under Xvfb with the xunit
# console runner (tests talk to the stand-in over a pty pair, so they need the serial Mono config).
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/stubs/StageStandIn/StageStandIn.vbproj" -v q -nologo
dotnet build "$top/tests/JalleTro.Tests/JalleTro.Tests.vbproj" -v q -nologo
source "$top/stubs/serial-env.sh"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
timeout 1200 xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" "$top/tests/JalleTro.Tests/bin/Debug/net48/JalleTro.Tests.dll" -parallel none -noshadow "$@"
