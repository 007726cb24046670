#!/usr/bin/env bash
# Builds the page, starts PostgreSQL if it is not running, creates the database and loads the schema
# where they are missing, and serves the page behind nginx until Ctrl+C; then stops what it started.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-8080}
fastcgi_port=${FASTCGI_PORT:-$((port + 1))}
run=$(mktemp -d)
started_cluster=""
pids=()

stop() {
    [ ${#pids[@]} -eq 0 ] || kill "${pids[@]}" 2>/dev/null || true
    wait || true
    [ -z "$started_cluster" ] || pg_ctlcluster $started_cluster stop
    rm -rf "$run"
}
trap stop EXIT
trap 'exit 130' INT TERM

dotnet build "$root/src/App.vbproj" -nologo -v q

cluster=$(pg_lsclusters -h | head -n 1 | awk '{print $1, $2}')
if ! pg_lsclusters -h | head -n 1 | grep -q online; then
    pg_ctlcluster $cluster start
    started_cluster=$cluster
fi
as_postgres() { runuser -u postgres -- psql -tAq -c "$1"; }
[ -n "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname = 'nursestation'")" ] ||
    as_postgres "CREATE ROLE nursestation LOGIN PASSWORD 'nursestation'"
[ -n "$(as_postgres "SELECT 1 FROM pg_database WHERE datname = 'nursestation'")" ] ||
    as_postgres "CREATE DATABASE nursestation OWNER nursestation"
PGPASSWORD=nursestation PGOPTIONS='-c client_min_messages=warning' \
    psql -h 127.0.0.1 -U nursestation -d nursestation -q -v ON_ERROR_STOP=1 -f "$root/db/schema.sql"

sed -e "s|@RUN@|$run|g" -e "s|@PORT@|$port|g" -e "s|@FASTCGI_PORT@|$fastcgi_port|g" -e "s|@SITE@|$root/src|g" \
    "$root/nginx.conf" > "$run/nginx.conf"
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$fastcgi_port &
pids+=($!)
nginx -c "$run/nginx.conf" &
pids+=($!)

echo "Lines/Tubes Care Settings: http://127.0.0.1:$port/NS/LinesTubesCareSettings.aspx"
wait -n
