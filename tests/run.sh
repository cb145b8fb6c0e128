#!/usr/bin/env bash
# Builds the library, the demo and the tests, then runs the tests under Mono on the current DISPLAY
# and prints "N passed, N failed".
cd "$(dirname "$0")/.." || exit 2
dotnet build BorderContainer.slnx || exit 1
out=tests/bin/Debug/net48
rm -f "$out/results.xml"
mono "$out/xunit.console.exe" "$out/BorderContainer.Tests.dll" -noshadow -xml "$out/results.xml"
rc=$?
count() { grep -so " $1=\"[0-9]*\"" "$out/results.xml" | head -1 | grep -o '[0-9]*' || echo 0; }
echo "$(count passed) passed, $(count failed) failed"
exit $rc
