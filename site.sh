#!/bin/bash
# Installs, builds, starts and tests the insurance file attach page on this machine (Debian, as root).
#   ./site.sh start   install what is missing, build, start PostgreSQL, the FTP stand-in and the site; print the page's address
#   ./site.sh test    start, run the tests, stop
#   ./site.sh stop    stop the site and the FTP stand-in
set -e
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/run
export MONO_IOMAP=all

install() {
    if ! command -v fastcgi-mono-server4 nginx psql >/dev/null || [ ! -e /usr/lib/python3/dist-packages/pyftpdlib ] || [ ! -e /usr/lib/mono/4.5/Microsoft.VisualBasic.dll ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete mono-fastcgi-server4 nginx postgresql python3-pyftpdlib >/dev/null
    fi
    (cd src && npm ci --no-audit --no-fund --silent)
    dotnet build src/App.vbproj -nologo -v q
}

database() {
    pg_ctlcluster "$(pg_lsclusters -h | head -1 | cut -d' ' -f1)" main start 2>/dev/null || true
    for i in $(seq 30); do su postgres -c "psql -qtAc 'select 1'" >/dev/null 2>&1 && break; sleep 1; done
    su postgres -c "psql -qtAc \"select 1 from pg_roles where rolname = 'emr'\"" | grep -q 1 ||
        su postgres -c "psql -qc \"create role emr login password 'emr'\""
    if ! su postgres -c "psql -qtAc \"select 1 from pg_database where datname = 'emr'\"" | grep -q 1; then
        su postgres -c "createdb -O emr emr"
        PGPASSWORD=emr psql -h localhost -U emr -d emr -q -f src/App_Data/schema.sql
    fi
}

start() {
    install
    stop
    database
    # the FTP root, and the folder of the seeded patient path (scanned_file_path), each holding PatientDocs/
    mkdir -p "$RUN/ftp/Archive/PatientDocs" src/Documents/Temp
    /usr/bin/python3 stubs/ftp_standin.py "$RUN/ftp" 2121 emrftp emrftp >"$RUN/ftp.log" 2>&1 &
    echo $! >"$RUN/ftp.pid"
    fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:9085 >"$RUN/mono.log" 2>&1 &
    echo $! >"$RUN/mono.pid"
    nginx -p "$ROOT/" -c conf/nginx.conf
    for i in $(seq 60); do curl -sf -o /dev/null http://localhost:8085/Login.aspx && break; sleep 1; done
    echo "Sign in: http://localhost:8085/Login.aspx?UserCode=ADMIN&ReturnUrl=/EMR/InsuranceFileAttach.aspx%3FPT_NO%3DP1001%26VisitNo%3D1%26DoCode%3DD01%26OPIP%3DOP%26IpNo%3D0"
}

stop() {
    [ -f "$RUN/nginx.pid" ] && nginx -p "$ROOT/" -c conf/nginx.conf -s stop 2>/dev/null || true
    for p in ftp mono; do
        [ -f "$RUN/$p.pid" ] && kill "$(cat "$RUN/$p.pid")" 2>/dev/null || true
        rm -f "$RUN/$p.pid"
    done
}

case "$1" in
    start) start ;;
    stop) stop ;;
    test)
        start
        trap stop EXIT
        dotnet test tests/App.Tests/App.Tests.vbproj -nologo
        ;;
    *) echo "usage: $0 start|test|stop" >&2; exit 2 ;;
esac
