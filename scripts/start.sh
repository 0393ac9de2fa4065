#!/bin/bash
# Builds and starts the program; any arguments are a job's ILBL values, as the CAM system hands
# them over. Run it from the repository root so the sample job's relative paths resolve.
set -e
. "$(dirname "$0")/printer.sh"
dotnet build "$(dirname "$0")/../src/TouchnPrint.vbproj" -v q -nologo >/dev/null
MONO_IOMAP=all exec mono "$(dirname "$0")/../src/bin/Debug/net48/TouchnPrint.exe" "$@"
