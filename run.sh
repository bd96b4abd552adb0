#!/usr/bin/env bash
# ./run.sh start | stop | test
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD run=$PWD/.run
export MONO_IOMAP=all

install() {
    local missing=()
    for p in mono-fastcgi-server4:fastcgi-mono-server4 nginx-light:nginx postgresql:pg_ctlcluster nodejs:node npm:npm curl:curl; do
        command -v "${p#*:}" >/dev/null || missing+=("${p%%:*}")
    done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends "${missing[@]}"
    fi
    [ -d site/node_modules ] || (cd site && npm ci --no-audit --no-fund)
}

database() {
    read -r version cluster _ status _ <<<"$(pg_lsclusters -h | head -1)"
    if [[ $status != online* ]]; then
        pg_ctlcluster "$version" "$cluster" start && touch "$run/pg-started"
    fi
    psql_admin() { su postgres -c "psql -q -v ON_ERROR_STOP=1 $*"; }
    psql_admin "-tc \"SELECT 1 FROM pg_roles WHERE rolname = 'cas'\"" | grep -q 1 || psql_admin "-c \"CREATE ROLE cas LOGIN PASSWORD 'cas'\""
    if [ "${1:-}" = reset ]; then psql_admin "-c 'DROP DATABASE IF EXISTS cas'"; fi
    psql_admin "-tc \"SELECT 1 FROM pg_database WHERE datname = 'cas'\"" | grep -q 1 || psql_admin "-c 'CREATE DATABASE cas OWNER cas'"
    for f in db/schema.sql db/data.sql; do
        PGPASSWORD=cas psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U cas -d cas -f "$f" >/dev/null
    done
}

start() {
    mkdir -p "$run/temp"
    install
    dotnet build src/App.vbproj -nologo -v q
    database "${1:-}"
    if ! [ -f "$run/fastcgi.pid" ] || ! kill -0 "$(cat "$run/fastcgi.pid")" 2>/dev/null; then
        fastcgi-mono-server4 --applications=/:"$top/site" --socket=tcp:127.0.0.1:9000 >"$run/fastcgi.log" 2>&1 &
        echo $! >"$run/fastcgi.pid"
    fi
    [ -f "$run/nginx.pid" ] && kill -0 "$(cat "$run/nginx.pid")" 2>/dev/null || nginx -p "$run/" -c "$top/nginx.conf"
    for _ in $(seq 60); do
        curl -sf -o /dev/null http://127.0.0.1:8080/SignIn.aspx && break
        sleep 1
    done
    echo "Open http://127.0.0.1:8080/Collection/UserCollection.aspx (sign in as CASHIER)"
}

stop() {
    [ -f "$run/nginx.pid" ] && kill "$(cat "$run/nginx.pid")" 2>/dev/null || true
    [ -f "$run/fastcgi.pid" ] && kill "$(cat "$run/fastcgi.pid")" 2>/dev/null || true
    if [ -f "$run/pg-started" ]; then
        read -r version cluster _ <<<"$(pg_lsclusters -h | head -1)"
        pg_ctlcluster "$version" "$cluster" stop || true
    fi
    rm -f "$run/nginx.pid" "$run/fastcgi.pid" "$run/pg-started"
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        stop
        start reset
        trap stop EXIT
        dotnet test tests/Tests.vbproj -nologo
        ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
