#!/usr/bin/env bash
# Makes the rkv database on the local PostgreSQL anew and loads the SQL Server dialect support and the schema.
set -euo pipefail
cd "$(dirname "$0")/.."
export PGOPTIONS="--client-min-messages=warning"
PSQL="psql -h ${PGHOST:-127.0.0.1} -U ${PGUSER:-postgres} -v ON_ERROR_STOP=1 -q"
$PSQL -d postgres -c "DROP DATABASE IF EXISTS rkv" -c "CREATE DATABASE rkv"
$PSQL -d rkv -c "ALTER DATABASE rkv SET search_path = dbo, rkv, torterio_dox, public"
$PSQL -d rkv -f stubs/sqlserver-compat.sql -f db/schema.sql
