#!/usr/bin/env bash
# Local PostgreSQL for tests/Dispatcher.Tests (the portal's session cache that 008 reads, table
# bp098_tbcache): the Debian cluster on 127.0.0.1:5432, user postgres with password postgres,
# database dbportale with the table of 008_WPFDispatch/src/sql/bp098_tbcache.sql.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
if [ "$(id -u)" -eq 0 ]; then AS_PG="runuser -u postgres --"; SUDO=""; else AS_PG="sudo -u postgres"; SUDO="sudo"; fi
ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$ver *main" || $SUDO pg_createcluster "$ver" main
$SUDO pg_ctlcluster "$ver" main start 2>/dev/null || true
$AS_PG psql -q -c "ALTER USER postgres PASSWORD 'postgres';"
$AS_PG psql -qtA -c "SELECT 1 FROM pg_database WHERE datname='dbportale'" | grep -q 1 || $AS_PG createdb dbportale
$AS_PG psql -q -d dbportale -f - < "$here/../../../008_WPFDispatch/src/sql/bp098_tbcache.sql"
