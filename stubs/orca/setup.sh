#!/usr/bin/env bash
# Starts PostgreSQL and creates the stand-in ORCA database: role orca (password orca) and
# database orca on localhost:5432, loaded from orca.sql beside this script.
set -e
here=$(cd "$(dirname "$0")" && pwd)
# A server that was killed, not stopped, leaves its socket lock; once the cluster is down it is stale.
pg_ctlcluster 15 main start >/dev/null 2>&1 || pg_ctlcluster 15 main status >/dev/null 2>&1 \
    || { rm -f /var/run/postgresql/.s.PGSQL.5432.lock; pg_ctlcluster 15 main start; }
as_pg() { su postgres -c "$*"; }
as_pg "psql -qtAc \"SELECT 1 FROM pg_roles WHERE rolname='orca'\"" | grep -q 1 \
    || as_pg "psql -qc \"CREATE ROLE orca LOGIN PASSWORD 'orca'\""
as_pg "psql -qtAc \"SELECT 1 FROM pg_database WHERE datname='orca'\"" | grep -q 1 \
    || as_pg "createdb -O orca -E UTF8 -T template0 orca"
PGPASSWORD=orca psql -q -h localhost -U orca -d orca -v ON_ERROR_STOP=1 -f "$here/orca.sql"
echo "stand-in ORCA database ready: localhost:5432, database orca, user orca, password orca"
