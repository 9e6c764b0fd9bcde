#!/bin/bash
# Builds the program, the stand-ins and the tests, then runs the tests under Mono.
# The SQL Server and PAC stand-ins must be running (README.md); without a display, run under xvfb-run.
set -e
cd "$(dirname "$0")"
dotnet build ZenlaLix.Tests.vbproj -nologo -v q
export MONO_IOMAP=all LANG=en_US.UTF-8
exec mono bin/Debug/xunit.console.exe \
    bin/Debug/ZenlaLix.Tests.dll -parallel none -noshadow -xml bin/Debug/results.xml "$@"
