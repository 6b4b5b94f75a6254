#!/usr/bin/env bash
# Stand-in for the plug-in's SQL Server database: starts PostgreSQL as user postgres on 127.0.0.1 and a port
# of its own (data folder outside the repo), creates the database with SQL Server's functions that the given
# SQL uses, the host's tables, the plug-in's table and the demo data. Safe to run again.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${ISH_DB_PORT:-55432}
data=${ISH_DB_DATA:-/tmp/ish-pgdata}
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
if [ ! -f "$data/PG_VERSION" ]; then
  mkdir -p "$data" && chown postgres "$data"
  su postgres -c "$bin/initdb -D '$data' -A trust -U postgres -E UTF8 --no-locale" >/dev/null
fi
if ! su postgres -c "$bin/pg_ctl -D '$data' status" >/dev/null 2>&1; then
  rm -f "$data/postmaster.pid" "/tmp/.s.PGSQL.$port.lock"  # left by a server that was killed
  su postgres -c "$bin/pg_ctl -D '$data' -l '$data/log' -w -o '-p $port -k /tmp -c listen_addresses=127.0.0.1' start" >/dev/null
fi
export PGCLIENTENCODING=UTF8 PGOPTIONS="-c client_min_messages=warning"
psql=(psql -h 127.0.0.1 -p "$port" -U postgres -v ON_ERROR_STOP=1 -q)
"${psql[@]}" -tAc "select 1 from pg_database where datname = 'ishfm'" | grep -q 1 || "${psql[@]}" -c "create database ishfm"
"${psql[@]}" -d ishfm -f "$here/host.sql" -f "$here/../../src/sql/T_FM_BELEG_APKLAPPEN_ZUWEISUNG.sql" -f "$here/demo.sql"
echo "database ishfm on 127.0.0.1:$port"
