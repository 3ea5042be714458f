#!/usr/bin/env bash
# Builds the site, serves it with start.sh on PORT (8089 by default) and runs the tests against it.
# Needs MariaDB running with db/schema.sql loaded.
set -eu
cd "$(dirname "$0")"
export PORT=${PORT:-8089}
mkdir -p run
./start.sh > run/test-site.log 2>&1 &
trap 'kill $! 2>/dev/null; wait' EXIT
for i in $(seq 180); do
  curl -sf -o /dev/null "http://127.0.0.1:$PORT/SignIn.aspx" && break
  kill -0 $! 2>/dev/null || { cat run/test-site.log; exit 1; }
  sleep 1
done
dotnet test tests/App.Tests.vbproj -nologo
