#!/usr/bin/env bash
# Builds the configuration users run (Release), puts in place the files the program loads from ApplicationData, then
# starts redis-server, the server stand-in (stubs/Server) and the program under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
cfg=Release
dotnet build CyteTro.sln -c $cfg -v q -nologo
exe=src/bin/$cfg/net48/CyteTro.exe
# ApplicationData is ~/.config under Mono. The chart and signal libraries go to SyveLor for every install; the news
# providers and the terms page a new client accepts go to this install's Config folder (SyveLor\<last name of the
# program's folder>\Config).
appdata=${XDG_CONFIG_HOME:-$HOME/.config}/SyveLor
mkdir -p "$appdata/$(basename "$(dirname "$exe")")/Config"
cp stubs/Chart/bin/$cfg/net48/Chart.dll stubs/LiveDataAPI/bin/$cfg/net48/LiveDataAPI.dll "$appdata/"
cp stubs/Server/NewsProviders.dll src/ARKEULATermsandConditions.html "$appdata/$(basename "$(dirname "$exe")")/Config/"
redis-cli -h 127.0.0.1 ping >/dev/null 2>&1 || redis-server --bind 127.0.0.1 --daemonize yes --save "" >/dev/null
mono stubs/Server/bin/$cfg/net48/Server.exe 5080 stubs/Server/seed.json "$exe" &
server=$!
trap 'kill $server' EXIT
sleep 2
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1600x1000x24" mono "$exe"; fi
