#!/usr/bin/env bash
# Stand-in for the Oracle server: a PostgreSQL instance on 127.0.0.1 loaded with schema.sql and seed.sql.
#   db.sh start [PORT]   start (idempotent) and reload schema + seed
#   db.sh stop
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${2:-${MK0391_DB_PORT:-5439}}
data=${MK0391_DB_DIR:-/var/tmp/mk0391-pg}
bin=$(ls -d /usr/lib/postgresql/*/bin | tail -1)
as_pg() { if [ "$(id -u)" = 0 ]; then su postgres -c "$*"; else bash -c "$*"; fi; }
case "${1:-start}" in
start)
  if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data"; [ "$(id -u)" = 0 ] && chown postgres "$data"
    as_pg "$bin/initdb -D $data -U postgres -E UTF8 --locale=C.UTF-8 -A trust" >/dev/null
  fi
  if ! as_pg "$bin/pg_ctl -D $data status" >/dev/null 2>&1; then
    as_pg "$bin/pg_ctl -D $data -l $data/log -w -o \"-p $port -k $data -c listen_addresses=127.0.0.1\" start" >/dev/null
  fi
  psql="psql -q -h 127.0.0.1 -p $port -U postgres -v ON_ERROR_STOP=1"
  $psql -tc "SELECT 1 FROM pg_roles WHERE rolname='mate'" | grep -q 1 || $psql -c "CREATE ROLE mate LOGIN PASSWORD 'mate'"
  $psql -tc "SELECT 1 FROM pg_database WHERE datname='mate'" | grep -q 1 || $psql -c "CREATE DATABASE mate OWNER mate"
  PGPASSWORD=mate psql -q -h 127.0.0.1 -p $port -U mate -d mate -v ON_ERROR_STOP=1 -f "$here/schema.sql" -f "$here/seed.sql" 2>&1 | grep -v NOTICE || true
  echo "db: 127.0.0.1:$port";;
stop)
  as_pg "$bin/pg_ctl -D $data -m fast stop" >/dev/null 2>&1 || true;;
esac
