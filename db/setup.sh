#!/bin/bash
# Creates the role and database of db/settings and loads the SQL Server stand-in's functions,
# the schema and the start rows. Run as root on the machine that runs PostgreSQL.
set -e
cd "$(dirname "$0")"
. ./settings
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
psql_su "-tc \"SELECT 1 FROM pg_roles WHERE rolname = '$DB_USER'\"" | grep -q 1 || psql_su "-c \"CREATE ROLE $DB_USER LOGIN PASSWORD '$DB_PASSWORD'\""
psql_su "-c \"DROP DATABASE IF EXISTS $DB_NAME\""
psql_su "-c \"CREATE DATABASE $DB_NAME OWNER $DB_USER\""
# The stand-in's functions and operators are made by the superuser (one of them needs it).
psql_su "-d $DB_NAME -f $(pwd)/../stubs/SqlServer/setup.sql"
export PGPASSWORD="$DB_PASSWORD" PGOPTIONS="-c client_min_messages=warning"
for f in schema/*.sql rows.sql; do
  [ -f "$f" ] && psql -v ON_ERROR_STOP=1 -q -h "$DB_HOST" -U "$DB_USER" -d "$DB_NAME" -f "$f"
done
echo "database $DB_NAME ready"
