#!/bin/bash
# Stand-in for the Oracle server: starts Debian's PostgreSQL 15 as this project needs it (safe to run twice).
# A cluster in .pgdata/ (git-ignored) on 127.0.0.1, port $PGPORT (default 5432), with password logons;
# the role scott and the database dotnet.magazine that the parts log on to, and the schemas the parts ship.
# `oracle-server.sh stop` stops it.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
port=${PGPORT:-5432}
as_postgres() { runuser -u postgres -- "$@"; }
data=$root/.pgdata
as_postgres test -x "$root" || data=/tmp/oracle-stand-in-pgdata
if [ "$1" = stop ]; then exec runuser -u postgres -- pg_ctl -D "$data" -m fast -w stop; fi
if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data" && chown postgres "$data"
    as_postgres initdb -D "$data" -U postgres --auth-local=peer --auth-host=scram-sha-256 -E UTF8 >/dev/null
fi
if ! as_postgres pg_ctl -D "$data" status >/dev/null; then
    as_postgres pg_ctl -D "$data" -w -l "$data/server.log" start \
        -o "-c listen_addresses=127.0.0.1 -p $port -k $data" >/dev/null
fi
psql_as_postgres() { as_postgres psql -h "$data" -p "$port" -U postgres -v ON_ERROR_STOP=1 -qtA "$@"; }
if [ -z "$(psql_as_postgres -c "SELECT 1 FROM pg_roles WHERE rolname = 'scott'")" ]; then
    psql_as_postgres -c "CREATE ROLE scott LOGIN PASSWORD '<password>'"
fi
if [ -z "$(psql_as_postgres -c "SELECT 1 FROM pg_database WHERE datname = 'dotnet.magazine'")" ]; then
    psql_as_postgres -c 'CREATE DATABASE "dotnet.magazine" OWNER scott'
fi
if [ -z "$(psql_as_postgres -d dotnet.magazine -c "SELECT to_regclass('titles')")" ]; then
    psql_as_postgres -d dotnet.magazine -c 'SET ROLE scott' -f - < "$root/WebSamp0507/Titles.sql"
fi
