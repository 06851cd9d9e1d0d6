#!/bin/bash
# Starts the program from its output folder, with the Windows stand-ins of stubs/ in place.
. "$(dirname "$0")/stubs/setup.sh" >/dev/null
cd "$top/src/bin/Debug/net48" && exec mono LangPackCleanup.exe
