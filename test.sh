#!/usr/bin/env bash
# Builds everything in the configuration users run (Release) and runs the tests under Mono and Xvfb, with a local
# redis-server. The display takes every local client (-ac), so the tests don't rest on the xauth cookie matching the
# host name.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
redis-cli -h 127.0.0.1 ping >/dev/null 2>&1 || redis-server --bind 127.0.0.1 --daemonize yes --save "" >/dev/null
dotnet build CyteTro.sln -c Release -nologo -v q
xvfb-run -a -s "-ac -screen 0 1280x1024x24" dotnet test CyteTro.sln -c Release --no-build
