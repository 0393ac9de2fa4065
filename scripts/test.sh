#!/bin/bash
# Builds the program and runs all tests under Mono, on an Xvfb screen where no DISPLAY is set.
set -o pipefail
cd "$(dirname "$0")/.."
. scripts/printer.sh
if [ -z "$DISPLAY" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    trap 'kill %1' EXIT
    export DISPLAY=:99
    sleep 1
fi
export MONO_IOMAP=all
dotnet test tests/TouchnPrint.Tests/TouchnPrint.Tests.vbproj "$@" | tee /tmp/touchnprint-test.log
status=$?
# The summary as a plain closing line: "N passed, N failed".
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\),.*/\2 passed, \1 failed/p' /tmp/touchnprint-test.log | tail -1
exit $status
