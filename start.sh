#!/usr/bin/env bash
# Builds, then starts redis-server, the server stand-in (stubs/Server) and the program under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build CyteTro.sln -v q -nologo
redis-cli -h 127.0.0.1 ping >/dev/null 2>&1 || redis-server --bind 127.0.0.1 --daemonize yes --save "" >/dev/null
exe=src/bin/Debug/net48/CyteTro.exe
mono stubs/Server/bin/Debug/net48/Server.exe 5080 stubs/Server/seed.json "$exe" &
server=$!
trap 'kill $server' EXIT
sleep 2
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1600x1000x24" mono "$exe"; fi
