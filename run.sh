#!/usr/bin/env bash
# bash run.sh start: builds the site and starts PostgreSQL, fastcgi-mono-server4 and nginx;
#   the page is then at http://127.0.0.1:8080/SM/LeadPatientMapping.aspx
# bash run.sh test: installs what is needed, starts the site and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
export MONO_IOMAP=all

install() {
    local missing=""
    for p in mono-complete mono-fastcgi-server4 nginx-light postgresql; do
        dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
    done
    if [ -n "$missing" ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing
    fi
    npm ci --no-audit --no-fund
}

database() {
    pg_ctlcluster 15 main start 2>/dev/null || true
    until pg_isready -q -h 127.0.0.1; do sleep 1; done
    if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'leads'\"" | grep -q 1; then
        su postgres -c "psql -c \"CREATE ROLE leads LOGIN PASSWORD 'leads'\""
    fi
    if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'leads'\"" | grep -q 1; then
        su postgres -c "createdb -O leads leads"
        PGPASSWORD=leads psql -q -h 127.0.0.1 -U leads -d leads -f db/schema.sql
    fi
}

start() {
    dotnet build src/App.vbproj -nologo -v q
    database
    mkdir -p tmp
    [ -f tmp/nginx.pid ] && kill "$(cat tmp/nginx.pid)" 2>/dev/null || true
    [ -f tmp/fastcgi.pid ] && kill "$(cat tmp/fastcgi.pid)" 2>/dev/null || true
    sleep 1
    nohup fastcgi-mono-server4 /applications=/:"$root" /socket=tcp:127.0.0.1:9000 > tmp/fastcgi.log 2>&1 &
    echo $! > tmp/fastcgi.pid
    nginx -p "$root/" -c conf/nginx.conf
    for i in $(seq 60); do
        curl -sf -o /dev/null http://127.0.0.1:8080/SignIn.aspx && break
        sleep 1
    done
    echo "Site: http://127.0.0.1:8080/SM/LeadPatientMapping.aspx"
}

case "${1:-}" in
    start) start ;;
    test) install; start; dotnet test tests/Tests.vbproj -nologo ;;
    *) echo "usage: bash run.sh start|test"; exit 2 ;;
esac
