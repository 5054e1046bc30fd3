#!/bin/sh
# Builds QuickAccessBar and starts it with the stand-ins of stubs/:   sh run.sh
# Builds it and runs all tests:                                       sh run.sh test
# Without a display, both run under Xvfb with a 1280x1024 screen.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
XVFB=""
if [ -z "$DISPLAY" ]; then XVFB="xvfb-run -a -s -screen\ 0\ 1280x1024x24"; fi
if [ "$1" = test ]; then
    dotnet build tests -nologo -v q
    eval $XVFB timeout 1200 mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/QuickAccessBar.Tests.dll -noshadow
else
    dotnet build src -nologo -v q
    eval exec $XVFB mono src/bin/Debug/net48/QuickAccessBar.exe
fi
