#!/usr/bin/env bash
# Starts the local PostgreSQL 15 that stands in for SQL Server and creates the database that
# GARTATOR.INI names ("gartator"; user cm, password cm) with its schema when they are missing.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
db=$(sed -n 's/^DATABASE=\(.*\)\r*$/\1/p' "$root/GARTATOR/src/GARTATOR.INI" | tr -d '\r' | head -1)
pg_ctlcluster 15 main start 2>/dev/null || true
for i in $(seq 1 30); do pg_isready -q -h 127.0.0.1 && break; sleep 1; done
as_pg() { su postgres -c "$1"; }
as_pg "psql -tAc \"select 1 from pg_roles where rolname='cm'\"" | grep -q 1 ||
  as_pg "psql -qc \"create role cm login superuser password 'cm'\""
as_pg "psql -tAc \"select 1 from pg_database where datname='$db'\"" | grep -q 1 ||
  as_pg "createdb -O cm -E UTF8 -T template0 $db"
# Every statement in these files is idempotent (IF NOT EXISTS / OR REPLACE / ON CONFLICT), so they
# run each time; seed.sql, the rows the product ships, comes after schema.sql.
for f in "$root"/database/*.sql "$root"/stubs/*.sql; do
  [ -f "$f" ] && PGOPTIONS="-c client_min_messages=warning" PGPASSWORD=cm psql -q -h 127.0.0.1 -U cm -d $db -v ON_ERROR_STOP=1 -f "$f" >/dev/null
done
true
