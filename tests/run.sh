#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under Xvfb and mono.
set -uo pipefail
cd "$(dirname "$0")/.."
gcc -shared -fPIC -O2 -o stubs/winmm/libwinmm.so stubs/winmm/winmm.c || exit 1
dotnet build tests/VELSADEX.Tests.vbproj -nologo -v q || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
export MONO_IOMAP=all LD_LIBRARY_PATH=$PWD/stubs/winmm
xvfb-run -a -s "-screen 0 1400x900x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/VELSADEX.Tests.dll -noappdomain "$@" 2>&1 | tee /tmp/velsadex-tests.log
rc=${PIPESTATUS[0]}
summary=$(grep -oE "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" /tmp/velsadex-tests.log | tail -1)
total=$(echo "$summary" | sed -E 's/Total: ([0-9]+).*/\1/')
errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+)/\1/')
[ -n "$summary" ] || { echo "no test summary"; exit 1; }
echo "$((total - failed)) passed, $((failed + errors)) failed"
exit "$rc"
