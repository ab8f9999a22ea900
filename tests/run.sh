#!/usr/bin/env bash
# Builds both programs, their stand-ins and the tests, then runs every test under Mono on an Xvfb
# display. Prints "tests: N passed, N failed" and exits non-zero when a test fails.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -c Release -nologo -v quiet
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    xvfb=$!
    trap 'kill $xvfb' EXIT
    export DISPLAY=:97
    sleep 1
fi
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
source stubs/env.sh
export MONO_IOMAP=all
# The wizard installs into the user's folders and registry: the tests get a home of their own.
export HOME=$(mktemp -d)
status=0
mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    "$PWD/tests/bin/Release/net48/Tests.dll" -noshadow -parallel none | tee /tmp/cx-tests.log || status=$?
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' /tmp/cx-tests.log | tail -1 |
    { read -r total errors failed; echo "tests: $((total - errors - failed)) passed, $((errors + failed)) failed"; }
exit $status
