#!/usr/bin/env bash
# Builds FenveTo, the modem stand-in and the tests, then runs the tests under Xvfb with a HOME of
# their own (the trial's registry count and the Mono config for the modem ptys live there).
# Arguments pass on to the runner: a part of "Class.Sub" runs only the tests whose name holds it.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build -nologo -v q src/FenveTo.vbproj
dotnet build -nologo -v q stubs/Modem/Modem.vbproj
dotnet build -nologo -v q tests/FenveTo.Tests/FenveTo.Tests.vbproj
export HOME=$(mktemp -d)
mkdir -p "$HOME/.mono" && sed -n '/^<configuration>/,/^<\/configuration>/p' stubs/Modem/run.sh > "$HOME/.mono/config"
cd tests/FenveTo.Tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug FenveTo.Tests.exe "$@"
