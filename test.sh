#!/bin/bash
# Builds everything and runs the tests under a virtual display, with the video service stand-in.
set -e
cd "$(dirname "$0")"
dotnet build TruveoVideoPPT2k7.slnx
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
stubs/with-service.sh xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow
