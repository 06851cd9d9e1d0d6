#!/bin/bash
# Starts the program from its output folder, with the Windows stand-ins of stubs/ in place.
. "$(dirname "$0")/stubs/setup.sh" >/dev/null
# Builds the program with the stand-in DLL beside it.
dotnet build "$top/src" >/dev/null && dotnet build "$top/stubs" -o "$top/src/bin/Debug/net48" >/dev/null || exit 1
cd "$top/src/bin/Debug/net48" && exec mono LangPackCleanup.exe
