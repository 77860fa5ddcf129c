#!/usr/bin/env bash
# Stand-in for the SQL Server that holds the Optima database: starts PostgreSQL on loopback and,
# on the first start, creates the database "optima" with the CDN tables of stubs/optima.sql.
# The port (5433) is the one of the default setting "Połączenie z bazą danych".
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
data=${JK_PGDATA:-/tmp/jk_opt_email_pg}
port=${JK_PGPORT:-5433}
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
if [ ! -s "$data/PG_VERSION" ]; then
    mkdir -p "$data"
    [ "$(id -u)" = 0 ] && chown postgres "$data"
    as_pg "$bin/initdb" -D "$data" -U postgres --auth=trust -E UTF8 --locale=C.UTF-8 >/dev/null
fi
# Waits for the server, starting it while it is not running (a stopped one may take a moment to go).
for _ in $(seq 30); do
    "$bin/pg_isready" -q -h localhost -p "$port" && break
    as_pg "$bin/pg_ctl" -D "$data" status >/dev/null 2>&1 ||
        as_pg "$bin/pg_ctl" -D "$data" -l "$data/server.log" -w -o "-p $port -k /tmp -c listen_addresses=localhost" start >/dev/null || true
    sleep 1
done
# A database made by an older optima.sql (integers not yet implicitly booleans) is made anew.
if [ "$(psql -h localhost -p "$port" -U postgres -d optima -tAc "select castcontext from pg_cast where castsource = 'integer'::regtype and casttarget = 'boolean'::regtype" 2>/dev/null)" != i ]; then
    psql -h localhost -p "$port" -U postgres -qc "drop database if exists optima" -c "create database optima"
    psql -h localhost -p "$port" -U postgres -d optima -q -v ON_ERROR_STOP=1 -f "$here/optima.sql"
fi
echo "PostgreSQL on localhost:$port, database optima"
