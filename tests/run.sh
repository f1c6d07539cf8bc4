#!/bin/bash
# Builds SellaTec and its tests, starts MariaDB and the SQL Server stand-in, and runs the tests
# under Mono and Xvfb. Fails when a test fails.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
"$root/stubs/start-db.sh"
dotnet build "$root/tests/tests.vbproj" -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
LANG=en_GB.UTF-8 MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
    bash -c 'openbox >/dev/null 2>&1 & exec "$@"' - mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$root/tests/bin/Debug/net48/tests.dll" -parallel none "$@"
