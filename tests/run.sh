#!/usr/bin/env bash
# Builds everything and runs the tests under Mono and Xvfb, as the README says; ends with a line
# "N passed, N failed". Extra arguments go to the xunit console runner (e.g. -class Tests.ConsoleTests).
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build fcc.sln -nologo -v q || exit 1
export MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/ini/libfccini.so"
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
mkdir -p tests/results
# The tests use the settings and database where the programs look for them: keep this machine's copies.
keep=$(mktemp -d)
cp -a /usr/share/Software/FileCreateChecker "$keep/settings"
cp -a /usr/share/FileCreateChecker "$keep/data"
trap 'rm -rf /usr/share/Software/FileCreateChecker /usr/share/FileCreateChecker
      cp -a "$keep/settings" /usr/share/Software/FileCreateChecker; cp -a "$keep/data" /usr/share/FileCreateChecker; rm -rf "$keep"' EXIT
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/bin/Debug/Tests.dll -noappdomain -parallel none "$@" 2>&1 | tee tests/results/out.txt
rc=${PIPESTATUS[0]}
summary=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" tests/results/out.txt | tail -1)
if [ -n "$summary" ]; then
    read -r total errors failed skipped < <(echo "$summary" | sed -E 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/')
    echo "$((total - failed - errors - skipped)) passed, $((failed + errors)) failed"
else
    echo "0 passed, 1 failed"
    [ "$rc" -eq 0 ] && rc=1
fi
exit "$rc"
