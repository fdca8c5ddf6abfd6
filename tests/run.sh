#!/usr/bin/env bash
# Builds the library, its stand-ins and the tests, then runs every test under Mono (in Xvfb for the dialog).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$(mktemp -d)}"
dotnet build tests/PelvaRio.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out=$(mktemp)
status=0
xvfb-run -a mono "$runner" tests/bin/Debug/net48/PelvaRio.Tests.dll -noshadow | tee "$out" || status=$?
total=$(grep -oP 'Total: \K[0-9]+' "$out" | tail -1)
failed=$(( $(grep -oP 'Failed: \K[0-9]+' "$out" | tail -1) + $(grep -oP 'Errors: \K[0-9]+' "$out" | tail -1) ))
echo "$(( ${total:-0} - failed )) passed, $failed failed"
exit $status
