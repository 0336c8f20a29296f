#!/bin/sh
# Builds every part and runs every test (the tests open windows, so they run under Xvfb).
set -e
cd "$(dirname "$0")"
dotnet build Zalvevik.sln
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  */test/bin/Debug/net48/*.Tests.dll -parallel none
