#!/bin/bash
# Builds the program, the module stand-in and the tests, then runs the tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/GRCCONTROL.Tests -nologo -v q
mkdir -p stubs/bin
gcc -shared -fPIC -O2 -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
LD_PRELOAD="$PWD/stubs/bin/ptyioctl.so" timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono \
    "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
    tests/GRCCONTROL.Tests/bin/Debug/net48/GRCCONTROL.Tests.dll --inprocess --noresult "$@"
