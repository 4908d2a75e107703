#!/bin/sh
# Builds every part of the program; "sh build.sh test" then runs all the tests under Mono.
set -e
cd "$(dirname "$0")"
dotnet build EventWrite.slnx -nologo -v q
out=EventWrite/src/bin/Debug/net48
gcc -std=c99 -Wall -O2 -shared -fPIC -o $out/libEvtLogCvt.so stubs/EvtLogCvt/EvtLogCvt.c
[ "$1" = test ] || exit 0
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/Quadetro.Tests/bin/Debug/net48/Quadetro.Tests.dll \
    tests/EventWrite.Tests/bin/Debug/net48/EventWrite.Tests.dll -parallel none -noshadow
