#!/bin/bash
# Builds the program and the tests, then runs them with xunit's console runner under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build -v q -nologo Tests.vbproj
cd bin/Debug/net48
LANG=it_IT.UTF-8 MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x800x24" mono xunit.console.exe Tests.dll -parallel none -noappdomain "$@"
