#!/usr/bin/env bash
# Stand-in for the ORCA database server: starts a local PostgreSQL 15 on 127.0.0.1, creates the
# role orca (password orca) and the database orca (UTF8), and loads schema.sql beside this file.
# Data dir ${ORCA_PGDATA:-/tmp/orca-pgdata}, port ${ORCA_PGPORT:-5432}. Safe to run again.
set -eu
BIN=/usr/lib/postgresql/15/bin
PGDATA=${ORCA_PGDATA:-/tmp/orca-pgdata}
PORT=${ORCA_PGPORT:-5432}
SCHEMA="$(cd "$(dirname "$0")" && pwd)/schema.sql"
if [ "$(id -u)" = 0 ]; then AS="runuser -u postgres --"; OWNER=postgres; else AS=""; OWNER=$(id -un); fi

if [ ! -s "$PGDATA/PG_VERSION" ]; then
  mkdir -p "$PGDATA"
  chown "$OWNER" "$PGDATA"
  chmod 700 "$PGDATA"
  $AS "$BIN/initdb" -D "$PGDATA" -U postgres -E UTF8 --locale=C \
      --auth-local=trust --auth-host=scram-sha-256 >/dev/null
fi
if ! $AS "$BIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1; then
  $AS "$BIN/pg_ctl" -D "$PGDATA" -w -l "$PGDATA/server.log" \
      -o "-c listen_addresses=127.0.0.1 -p $PORT -k $PGDATA" start >/dev/null
fi

PSQL="$AS $BIN/psql -h $PGDATA -p $PORT -U postgres -v ON_ERROR_STOP=1 -q"
if [ "$($PSQL -d postgres -tAc "SELECT 1 FROM pg_roles WHERE rolname='orca'")" != 1 ]; then
  $PSQL -d postgres -c "CREATE ROLE orca LOGIN PASSWORD 'orca'"
fi
if [ "$($PSQL -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname='orca'")" != 1 ]; then
  $PSQL -d postgres -c "CREATE DATABASE orca OWNER orca ENCODING 'UTF8' TEMPLATE template0"
fi
$AS env PGPASSWORD=orca "$BIN/psql" -h 127.0.0.1 -p "$PORT" -U orca -d orca -v ON_ERROR_STOP=1 -q \
    -c "SET client_min_messages=warning" -f - < "$SCHEMA"
echo "ORCA stand-in database: host 127.0.0.1 port $PORT database orca user orca password orca"
