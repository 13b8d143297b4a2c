#!/usr/bin/env bash
# Builds everything in the configuration users run (Release) and runs the tests under Mono and Xvfb, with a local
# redis-server.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
redis-cli -h 127.0.0.1 ping >/dev/null 2>&1 || redis-server --bind 127.0.0.1 --daemonize yes --save "" >/dev/null
dotnet build CyteTro.sln -c Release -nologo -v q
xvfb-run -a dotnet test CyteTro.sln -c Release --no-build
