#!/usr/bin/env bash
# Starts POS-SYS: first the licence-service stand-in (stubs/LisansServer) on 127.0.0.1, at the address that
# possys.exe.config gives the licence client, then the program; the server is stopped when the program ends.
# The program must not start without it: with no licence service to answer, its offline path accepts the licence.
# Build first: dotnet build possys.slnx. Needs a display (xvfb-run -a ./start.sh where there is no screen).
set -euo pipefail
cd "$(dirname "$0")"
bin=002_possys/src/bin/Debug/net48
server=stubs/LisansServer/bin/Debug/net48/LisansServer.exe
url=$(sed -n 's/.*endpoint address="\([^"]*\)".*/\1/p' "$bin/possys.exe.config")
export MONO_IOMAP=all
log=$(mktemp)
mono "$server" "$url" >"$log" 2>&1 &
server_pid=$!
trap 'kill "$server_pid" 2>/dev/null; rm -f "$log"' EXIT
for _ in $(seq 100); do
  grep -q '^listening' "$log" && break
  kill -0 "$server_pid" 2>/dev/null || { cat "$log" >&2; echo "licence service stand-in did not start" >&2; exit 1; }
  sleep 0.2
done
grep -q '^listening' "$log" || { echo "licence service stand-in did not start" >&2; exit 1; }
mono "$bin/possys.exe" "$@"
