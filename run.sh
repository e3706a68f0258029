#!/usr/bin/env bash
# Daily Visit Entry: build, database, site and tests.
#   ./run.sh test    builds, loads a fresh database, starts the site, runs the tests
#   ./run.sh start   builds, loads the database where it is missing, serves the site
# PORT (default 8080) is the port nginx serves the site on, on 127.0.0.1.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
PORT=${PORT:-8080}
SITE=$ROOT/build/site
export MONO_IOMAP=all

psql_admin() { su postgres -c "psql -v ON_ERROR_STOP=1 -qtAc \"$1\""; }

database() { # $1 = fresh: drop and load again
    pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
    [ "$(psql_admin "SELECT 1 FROM pg_roles WHERE rolname = 'cas'")" = 1 ] || psql_admin "CREATE ROLE cas LOGIN PASSWORD 'cas'"
    if [ "${1:-}" = fresh ]; then psql_admin "DROP DATABASE IF EXISTS cas WITH (FORCE)"; fi
    if [ "$(psql_admin "SELECT 1 FROM pg_database WHERE datname = 'cas'")" != 1 ]; then
        psql_admin "CREATE DATABASE cas OWNER cas"
        PGPASSWORD=cas psql -h 127.0.0.1 -U cas -d cas -q -v ON_ERROR_STOP=1 -f src/Database/schema.sql -f src/Database/seed.sql
    fi
}

build() {
    dotnet build src/App.vbproj -nologo -v q
    rm -rf "$SITE" && mkdir -p "$SITE"
    cp -r site/. "$SITE"
    cp src/bin/Debug/net48/*.dll "$SITE/bin/"
    mkdir -p "$SITE/Img" "$SITE/Scripts" "$SITE/App_Data" build/npm
    for img in whiteclose umbrella Edit Clear; do # blank placeholders
        echo iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAQAAAC1HAwCAAAAC0lEQVR42mNkYAAAAAYAAjCB0C8AAAAASUVORK5CYII= | base64 -d > "$SITE/Img/$img.png"
    done
    [ -f build/npm/node_modules/jquery/dist/jquery.min.js ] || npm install --silent --no-save --prefix build/npm jquery@3.7.1 >/dev/null
    cp build/npm/node_modules/jquery/dist/jquery.min.js "$SITE/Scripts/"
}

serve() {
    stop
    mkdir -p build/nginx
    sed -e "s|@SITE@|$SITE|g" -e "s|@PORT@|$PORT|g" -e "s|@LOGS@|$ROOT/build/nginx|g" host/nginx.conf > build/nginx/nginx.conf
    nohup fastcgi-mono-server4 /applications=/:"$SITE"/ /socket=tcp:127.0.0.1:9000 > build/fastcgi.log 2>&1 &
    echo $! > build/fastcgi.pid
    nginx -c "$ROOT/build/nginx/nginx.conf" > build/nginx/stdout.log 2>&1 &
    for _ in $(seq 60); do
        curl -sf -o /dev/null "http://127.0.0.1:$PORT/NS/DailyVisitEntry.aspx?IpNo=IP0001&Pt_No=P1001&DoCode=D01&Mod=IP" && return 0
        sleep 1
    done
    echo "the site did not answer" >&2; return 1
}

stop() {
    [ -f build/fastcgi.pid ] && kill "$(cat build/fastcgi.pid)" 2>/dev/null || true
    [ -f build/nginx/nginx.pid ] && kill "$(cat build/nginx/nginx.pid)" 2>/dev/null || true
    sleep 1
}

case "${1:-}" in
    test)
        build; database fresh; serve
        SITE_URL="http://127.0.0.1:$PORT" dotnet test tests/App.Tests/App.Tests.vbproj -nologo
        ;;
    start)
        build; database; serve
        echo "Daily Visit Entry is served on http://127.0.0.1:$PORT/"
        echo "  insured in-patient:   http://127.0.0.1:$PORT/NS/DailyVisitEntry.aspx?IpNo=IP0001&Pt_No=P1001&DoCode=D01&Mod=IP&DFLTADMDOC=Y"
        echo "  uninsured in-patient: http://127.0.0.1:$PORT/NS/DailyVisitEntry.aspx?IpNo=IP0002&Pt_No=P1002&DoCode=D03&Mod=IP&DFLTADMDOC=Y"
        ;;
    stop) stop ;;
    *) echo "usage: ./run.sh test|start|stop" >&2; exit 2 ;;
esac
