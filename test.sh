#!/usr/bin/env bash
# Builds the site and its tests, starts PostgreSQL and the site as start.sh does, runs the tests under
# Mono against it and stops what it started; exits non-zero when a test fails.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
cd "$root"
export PORT=${PORT:-8080}
url="http://127.0.0.1:$PORT/NS/LinesTubesCareSettings.aspx"
dotnet build tests/Tests.vbproj -nologo -v q
log=$(mktemp)
./start.sh > "$log" 2>&1 &
site=$!
trap 'kill $site 2>/dev/null; wait $site || true; rm -f "$log"' EXIT
for _ in $(seq 120); do
    curl -sf -o /dev/null "$url" && break
    kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
    sleep 1
done
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
status=0
mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Tests.dll || status=$?
[ $status -eq 0 ] || cat "$log"
exit $status
