#!/usr/bin/env bash
# Builds the library, its stand-ins, the example and the tests, then runs every test under Mono
# (in Xvfb for the dialog), with a test certificate in a store of their own and the claiming API
# stand-in on a free loopback port.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$(mktemp -d)}"
dotnet build tests/PelvaRio.Tests.vbproj -nologo -v q
work=$(mktemp -d)
export XDG_CONFIG_HOME="$work/config"
openssl req -x509 -newkey rsa:2048 -nodes -keyout "$work/key.pem" -out "$work/cert.pem" -days 30 -subj "/CN=PelvaRio test practice" 2>/dev/null
openssl x509 -in "$work/cert.pem" -outform der -out "$work/cert.cer"
certmgr -add -c My "$work/cert.cer" >/dev/null
export CLAIMING_CERT_THUMBPRINT=$(openssl x509 -in "$work/cert.pem" -noout -fingerprint -sha1 | cut -d= -f2 | tr -d :)
port=$(/usr/bin/python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
export CLAIMING_API_HOST="http://127.0.0.1:$port/"
api_pid=$(bash stubs/ClaimingApi/start.sh "$port")
trap 'kill $api_pid 2>/dev/null; rm -rf "$work"' EXIT
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out="$work/xunit.out"
status=0
xvfb-run -a mono "$runner" tests/bin/Debug/net48/PelvaRio.Tests.dll -noshadow ${XUNIT_ARGS:-} | tee "$out" || status=$?
total=$(grep -oP 'Total: \K[0-9]+' "$out" | tail -1)
fails=$(grep -oP 'Failed: \K[0-9]+' "$out" | tail -1 || true)
errors=$(grep -oP 'Errors: \K[0-9]+' "$out" | tail -1 || true)
failed=$(( ${fails:-0} + ${errors:-0} ))
echo "$(( ${total:-0} - failed )) passed, $failed failed"
exit $status
