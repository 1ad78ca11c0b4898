#!/usr/bin/env bash
# Builds the whole solution and runs the xunit tests under Mono (with Xvfb when no display is set).
# Ends with a line "N passed, N failed"; exits non-zero when the build or a test fails.
set -euo pipefail
cd "$(dirname "$0")/.."

dotnet build DorreLioShippingPortal.sln -nologo -v q -clp:ErrorsOnly

xvfb_pid=""
if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:97
    Xvfb :97 -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
    xvfb_pid=$!
    sleep 2
fi
trap '[ -n "$xvfb_pid" ] && kill "$xvfb_pid" 2>/dev/null || true' EXIT

packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
results=tests/bin/results.xml

set +e
MONO_IOMAP=all mono "$runner" tests/bin/Debug/net48/DorreLio.ShippingPortal.Tests.dll -noshadow -parallel none -xml "$results"
status=$?
set -e

passed=$(grep -o 'passed="[0-9]*"' "$results" | head -1 | grep -o '[0-9]*' || echo 0)
failed=$(grep -o 'failed="[0-9]*"' "$results" | head -1 | grep -o '[0-9]*' || echo 0)
echo "$passed passed, $failed failed"
[ "$status" -eq 0 ] && [ "$failed" -eq 0 ]
