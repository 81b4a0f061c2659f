#!/usr/bin/env bash
# ./run.sh test: builds everything and runs the tests; ./run.sh start: opens the window on the
# sample data. Both start PostgreSQL (db/schema.sql loaded) and the SQL Server stand-in first.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all PGHOST=/tmp PGPORT=54329 PGUSER=postgres
pg=(/usr/lib/postgresql/15/bin)
as=()
[ "$(id -u)" = 0 ] && as=(runuser -u postgres --)
data=$(mktemp -d)
chmod 777 "$data"
"${as[@]}" "$pg/initdb" -A trust -U postgres -D "$data/pg" >/dev/null
"${as[@]}" "$pg/pg_ctl" -D "$data/pg" -o "-p $PGPORT -k /tmp -c listen_addresses=''" -l "$data/pg.log" -w start >/dev/null
trap '"${as[@]}" "$pg/pg_ctl" -D "$data/pg" -m fast stop >/dev/null; kill $(jobs -p) 2>/dev/null; rm -rf "$data"' EXIT
psql -q -v ON_ERROR_STOP=1 -f db/schema.sql
dotnet build Boersenabrechnung.slnx -v q -nologo
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll 14330 "Host=/tmp;Port=$PGPORT;Username=postgres" &
for i in $(seq 100); do (: </dev/tcp/127.0.0.1/14330) 2>/dev/null && break; sleep 0.2; done
if [ "${1:-test}" = start ]; then
    psql -q -v ON_ERROR_STOP=1 -f example/data.sql
    x=()
    [ -n "${DISPLAY:-}" ] || x=(xvfb-run -a)
    "${x[@]}" mono example/bin/Debug/net48/Host.exe
else
    xvfb-run -a dotnet test tests --no-build --blame-hang-timeout 60s
fi
