#!/bin/bash
# Builds both programs, the stand-ins and the tests, then runs the tests under a display.
set -e
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj
# The runner sits beside the tests so that Application.StartupPath, where BancoDeDados looks
# for ..\psec.dat, is the tests' own folder.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* tests/bin/Debug/net48/
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe Tests.dll -noshadow "$@"
