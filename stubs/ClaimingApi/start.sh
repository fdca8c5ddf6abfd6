#!/usr/bin/env bash
# Starts the claiming service stand-in (ClaimingApi.vb) on 127.0.0.1:PORT in the background,
# building it first if needed. Prints the server's PID; its output goes to ClaimingApi.PORT.log
# in this folder. Usage: stubs/ClaimingApi/start.sh PORT [seed.json]
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
port="${1:?usage: start.sh PORT [seed.json]}"
exe="$here/bin/Debug/net48/ClaimingApi.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here" -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' -o -name seed.json \) -newer "$exe")" ]; then
  dotnet build "$here/ClaimingApi.vbproj" -nologo -v q >&2
fi
log="$here/ClaimingApi.$port.log"
nohup mono "$exe" "$port" ${2:+"$2"} >"$log" 2>&1 &
pid=$!
for _ in $(seq 50); do
  grep -q listening "$log" 2>/dev/null && break
  kill -0 "$pid" 2>/dev/null || { cat "$log" >&2; exit 1; }
  sleep 0.1
done
echo "$pid"
