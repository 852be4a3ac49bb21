#!/usr/bin/env bash
# Builds the solution and runs every test under Xvfb and Mono. An argument is a regular
# expression on test names. The last line reads "N passed, N failed".
cd "$(dirname "$0")/.." || exit 2
dotnet build PCStitch.sln -nologo -v q || exit 1
# A fresh HOME keeps the tests' saved options away from the user's own. A run that hangs prints
# its threads' stacks and is stopped after 20 minutes.
HOME=$(mktemp -d) MONO_IOMAP=all xvfb-run -a timeout -k 10 -s QUIT 1200 mono tests/PCStitch.Tests/bin/Debug/net48/PCStitch.Tests.exe "$@"
