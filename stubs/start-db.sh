#!/bin/bash
# Starts the PostgreSQL server that stands in for the Oracle database (see stubs/OracleClient.vb):
# installs postgresql when missing, makes its cluster (127.0.0.1:1521), database ORCL, users
# SCOTT/TIGER and HIST/HIST with their own schemas, and (re)loads the Oracle data dictionary.
# Run as root; running it again only starts what is stopped and reloads the dictionary.
set -euo pipefail
dir=$(cd "$(dirname "$0")" && pwd)
data=${VELDEVEX_PGDATA:-/var/tmp/veldevex-pg}
export PGOPTIONS='-c client_min_messages=warning'
if ! ls /usr/lib/postgresql/*/bin/initdb >/dev/null 2>&1; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
fi
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
pg() { (cd / && runuser -u postgres -- "$@"); }
sql() { pg "$bin/psql" -h "$data" -p 1521 -X -q -v ON_ERROR_STOP=1 "$@"; }
if [ ! -f "$data/PG_VERSION" ]; then
  mkdir -p "$data" && chown postgres: "$data" && chmod 700 "$data"
  pg "$bin/initdb" -D "$data" -U postgres -E UTF8 --locale=C.UTF-8 --auth-local=peer --auth-host=scram-sha-256 >/dev/null
  printf "listen_addresses = '127.0.0.1'\nport = 1521\nunix_socket_directories = '%s'\nshared_preload_libraries = 'pg_stat_statements'\ntrack_commit_timestamp = on\n" "$data" >>"$data/postgresql.conf"
fi
if ! pg "$bin/pg_isready" -q -h "$data" -p 1521; then
  # a lock file left by a server that no longer runs (its PID may now be another process's) is removed
  pid=$(head -1 "$data/postmaster.pid" 2>/dev/null || true)
  grep -qsF "$data" "/proc/${pid:-0}/cmdline" || rm -f "$data/postmaster.pid" "$data/.s.PGSQL.1521.lock"
  pg "$bin/pg_ctl" -D "$data" -w -l "$data/server.log" start >/dev/null
fi
[ -n "$(sql -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname = 'ORCL'")" ] || sql -d postgres -c 'CREATE DATABASE "ORCL"'
sql -d ORCL <<'SQL'
DO $$BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'scott') THEN CREATE ROLE scott LOGIN PASSWORD 'tiger'; END IF;
  IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'hist') THEN CREATE ROLE hist LOGIN PASSWORD 'hist'; END IF;
END$$;
CREATE SCHEMA IF NOT EXISTS scott AUTHORIZATION scott;
CREATE SCHEMA IF NOT EXISTS hist AUTHORIZATION hist;
GRANT USAGE ON SCHEMA scott, hist TO PUBLIC;
GRANT hist TO scott;
ALTER DATABASE "ORCL" SET search_path = "$user", sys, public;
SQL
[ ! -f "$dir/oracle_dictionary.sql" ] || sql -d ORCL <"$dir/oracle_dictionary.sql"
echo "start-db: PostgreSQL for the Oracle stand-in on 127.0.0.1:1521, database ORCL"
