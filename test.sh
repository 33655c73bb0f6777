#!/usr/bin/env bash
# Builds the page, starts it on a loopback port with a fresh database, runs the tests through
# HTTP as a browser does, and stops the host.
set -euo pipefail
cd "$(dirname "$0")"
export PORT=${PORT:-18080} MONO_IOMAP=all
rm -f src/App_Data/lab.db
trap './host.sh stop' EXIT
./host.sh start
PAGE_URL=http://127.0.0.1:$PORT DB_PATH=$PWD/src/App_Data/lab.db dotnet test tests/Tests.vbproj -nologo
