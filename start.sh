#!/usr/bin/env bash
# Starts the page on http://127.0.0.1:8080/ : installs what is missing, builds, starts PostgreSQL with the
# schema and the sample patients, then fastcgi-mono-server4 behind nginx. "./start.sh stop" stops them.
set -e
cd "$(dirname "$0")"
mkdir -p .run
for p in .run/*.pid; do [ -e "$p" ] && kill "$(cat "$p")" 2>/dev/null; rm -f "$p"; done
if [ "$1" = stop ]; then service postgresql stop >/dev/null; exit 0; fi

if ! command -v fastcgi-mono-server4 nginx >/dev/null || [ ! -e /usr/lib/mono/4.5/System.Web.Extensions.dll ] || [ ! -d /usr/lib/postgresql ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends mono-fastcgi-server4 libmono-system-web-extensions4.0-cil nginx-light postgresql
fi
(cd src && npm install --no-audit --no-fund --silent)
dotnet build src/App.vbproj -nologo -v q

service postgresql start >/dev/null
sql() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'emr'")" = 1 ] || sql "CREATE ROLE emr LOGIN PASSWORD 'emr'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'emr'")" = 1 ] || sql "CREATE DATABASE emr OWNER emr"
PGPASSWORD=emr PGOPTIONS="-c client_min_messages=warning" psql -q -h localhost -U emr -d emr -v ON_ERROR_STOP=1 -f db/schema.sql -f src/stubs/patients.sql

fastcgi-mono-server4 --applications=/:"$PWD/src" --socket=tcp:127.0.0.1:9000 >.run/fastcgi.log 2>&1 &
echo $! >.run/fastcgi.pid
nginx -p "$PWD/" -c nginx.conf
for i in $(seq 120); do
    curl -sf -o /dev/null http://127.0.0.1:8080/Infertilitysurgical.aspx && break
    sleep 1
done
echo "Open http://127.0.0.1:8080/Infertilitysurgical.aspx?PT_NO=P1001&VisitNo=V1&DoCode=D01&VisitDate=15/12/2026"
