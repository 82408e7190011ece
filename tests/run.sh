#!/bin/bash
# Builds the program, the stubs and the tests, runs every test under Mono and Xvfb, and ends
# with the line "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")/.."
dotnet build yPlay2.sln -v q -nologo || exit 1
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono tests/bin/Debug/net48/yPlay2.Tests.exe
