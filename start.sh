#!/usr/bin/env bash
# Starts POS-SYS: first the licence-service stand-in (stubs/LisansServer) on a free 127.0.0.1 port, whose
# address it writes into the program's config (possys.exe.config, the licence client's endpoint), then the
# program; the server is stopped when the program ends. The program must not start without it: with no
# licence service to answer, the program's own offline path accepts the stored licence.
# Build first: dotnet build possys.slnx. Needs a display (xvfb-run -a ./start.sh where there is no screen).
set -euo pipefail
cd "$(dirname "$0")"
bin=possys/src/bin/Debug/net48
server=stubs/LisansServer/bin/Debug/net48/LisansServer.exe
export MONO_IOMAP=all
log=$(mktemp)
server_pid=
trap '[ -n "$server_pid" ] && kill "$server_pid" 2>/dev/null; rm -f "$log"' EXIT
for try in 1 2 3; do
  port=$((40000 + RANDOM % 20000))
  (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && continue   # taken
  url="http://127.0.0.1:$port/Lisans.svc"
  : >"$log"
  mono "$server" "$url" >"$log" 2>&1 &
  server_pid=$!
  for _ in $(seq 150); do
    grep -q '^listening' "$log" && break 2
    kill -0 "$server_pid" 2>/dev/null || break
    sleep 0.2
  done
  kill "$server_pid" 2>/dev/null || true; server_pid=
done
[ -n "$server_pid" ] || { cat "$log" >&2; echo "licence service stand-in did not start" >&2; exit 1; }
sed -i "s|endpoint address=\"[^\"]*\"|endpoint address=\"$url\"|" "$bin/possys.exe.config"
mono "$bin/possys.exe" "$@"
