#!/bin/bash
# Host stand-in: starts this machine's PostgreSQL when it is not running and creates the
# database $1 afresh from the scripts (T-SQL compatibility, host tables host*.sql, the plug-in's tables),
# then runs any further SQL files given as arguments.
set -euo pipefail
db=${1:-garlaren}
shift || true
here="$(cd "$(dirname "$0")" && pwd)"
pg_lsclusters -h | grep -q online || pg_ctlcluster 15 main start
pg() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; }
pg -c "do \$\$ begin if not exists (select from pg_roles where rolname='garlaren') then create role garlaren login password 'garlaren'; end if; end \$\$;"
pg -c "drop database if exists $db with (force)"
pg -c "create database $db owner garlaren template template0 encoding 'UTF8' lc_collate 'C' lc_ctype 'C'"
pg -c "alter database $db set datestyle = 'ISO, DMY'"
pg -d "$db" -f "$here/sql/tsql_compat.sql" -c "grant usage on schema dbo to public"
for f in "$here"/sql/host*.sql "$here/../src/sql/garlaren.sql" "$@"; do
  pg -d "$db" -c "set role garlaren" -f "$f"
done
