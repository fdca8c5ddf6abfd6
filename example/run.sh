#!/usr/bin/env bash
# Starts the claiming API stand-in and runs the example with the jobs given, e.g.
#   bash example/run.sh bulkbill status simulate-process simulate-payment status view
# A test certificate is made and added to Mono's store (CurrentUser/My) on the first run.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
port=${CLAIMING_API_PORT:-8650}
dotnet build example/Example.vbproj -nologo -v q >/dev/null
cert="${XDG_CONFIG_HOME:-$HOME/.config}/pelvario-test-cert.pem"
if [ ! -f "$cert" ]; then
  mkdir -p "$(dirname "$cert")"
  openssl req -x509 -newkey rsa:2048 -nodes -keyout "$cert.key" -out "$cert" -days 365 -subj "/CN=PelvaRio test practice" 2>/dev/null
  openssl x509 -in "$cert" -outform der -out "$cert.cer"
  certmgr -add -c My "$cert.cer" >/dev/null
fi
export CLAIMING_CERT_THUMBPRINT=${CLAIMING_CERT_THUMBPRINT:-$(openssl x509 -in "$cert" -noout -fingerprint -sha1 | cut -d= -f2 | tr -d :)}
export CLAIMING_API_HOST="http://127.0.0.1:$port/"
api=$(bash stubs/ClaimingApi/start.sh "$port")
trap 'kill $api 2>/dev/null' EXIT
mono example/bin/Debug/net48/Example.exe "$@"
