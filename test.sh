#!/bin/bash
# Installs what is missing, builds, and runs the tests under Xvfb with the stand-ins of stubs/ in place,
# in a state folder of their own.
LANGPACK_STATE=$(mktemp -d)
. "$(dirname "$0")/stubs/setup.sh"
xvfb-run -a dotnet test "$top/tests"
