#!/bin/bash
# ==========================================================================================
#   Database for MiteRio: the SQL Server stand-in (PostgreSQL 15 from Debian).
#   Installs PostgreSQL 15 if it is missing, starts it on 127.0.0.1:5432, creates the role and
#   the database that Reg/MainDB.udl names, then loads the stand-in's functions
#   (stubs/SqlServer/sqlserver.sql), every file of db/schema/ and every file of db/seed/.
#   Safe to run again: nothing that is there is dropped or changed.
#   Runs as root (apt-get, pg_ctlcluster); no systemd needed.
#   Settings: MITERIO_DB (miterio), MITERIO_DB_USER (miterio), MITERIO_DB_PASSWORD (miterio).
# ==========================================================================================
set -euo pipefail

HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(dirname "$HERE")"
DB="${MITERIO_DB:-miterio}"
DB_USER="${MITERIO_DB_USER:-miterio}"
DB_PASS="${MITERIO_DB_PASSWORD:-miterio}"
PGVER=15

# 1. PostgreSQL 15
if ! dpkg -s postgresql-$PGVER >/dev/null 2>&1; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get update -q
    apt-get install -y -q postgresql-$PGVER postgresql-client-$PGVER
fi
if ! pg_lsclusters -h | awk -v v=$PGVER '$1 == v' | grep -q .; then
    pg_createcluster $PGVER main
fi
CLUSTER="$(pg_lsclusters -h | awk -v v=$PGVER '$1 == v {print $2; exit}')"
PORT="$(pg_lsclusters -h | awk -v v=$PGVER '$1 == v {print $3; exit}')"

# 2. start it (listens on localhost, which includes 127.0.0.1)
if ! pg_lsclusters -h | awk -v v=$PGVER -v c="$CLUSTER" '$1 == v && $2 == c {print $4}' | grep -q online; then
    pg_ctlcluster $PGVER "$CLUSTER" start
fi
for i in $(seq 1 30); do
    runuser -u postgres -- pg_isready -q -p "$PORT" && break
    sleep 1
done
[ "$PORT" = 5432 ] || echo "setup.sh: PostgreSQL $PGVER listens on port $PORT; Reg/MainDB.udl expects 5432" >&2

# 3. role and database
psql_su() { runuser -u postgres -- psql -p "$PORT" -v ON_ERROR_STOP=1 -qAt "$@"; }
if [ -z "$(psql_su -c "SELECT 1 FROM pg_roles WHERE rolname = '$DB_USER'")" ]; then
    psql_su -c "CREATE ROLE \"$DB_USER\" LOGIN PASSWORD '$DB_PASS'"
fi
if [ -z "$(psql_su -c "SELECT 1 FROM pg_database WHERE datname = '$DB'")" ]; then
    psql_su -c "CREATE DATABASE \"$DB\" OWNER \"$DB_USER\" ENCODING 'UTF8' TEMPLATE template0 LC_COLLATE 'C.UTF-8' LC_CTYPE 'C.UTF-8'"
fi

# T-SQL converts a string to a datetime where a datetime column takes it (INSERT ... SELECT DISTINCT
# '2026/01/01 10:00:00' ...); PostgreSQL does so through an assignment cast, which only a superuser makes
if [ -z "$(psql_su -d "$DB" -c "SELECT 1 FROM pg_cast WHERE castsource = 'text'::regtype AND casttarget = 'timestamp'::regtype")" ]; then
    psql_su -d "$DB" -c "CREATE CAST (text AS timestamp) WITH INOUT AS ASSIGNMENT"
fi

# 4. stand-in functions, schema, seed (as the database's owner, over TCP like the program)
export PGOPTIONS="-c client_min_messages=warning"
load() {
    PGPASSWORD="$DB_PASS" psql -h 127.0.0.1 -p "$PORT" -U "$DB_USER" -d "$DB" \
        -v ON_ERROR_STOP=1 -q -X -f "$1" >/dev/null
}
load "$ROOT/stubs/SqlServer/sqlserver.sql"
# the common layer's tables first: the parts' files add their columns to them with ALTER TABLE
for f in "$HERE"/schema/common.sql "$HERE"/schema/master.sql "$HERE"/schema/menu.sql; do load "$f"; done
for f in "$HERE"/schema/*.sql; do
    case "$(basename "$f")" in common.sql|master.sql|menu.sql) ;; *) load "$f" ;; esac
done
for f in "$HERE"/seed/*.sql; do load "$f"; done
echo "setup.sh: database $DB ready on 127.0.0.1:$PORT"
