#!/usr/bin/env bash
# Stand-in for the Oracle server: starts Debian's PostgreSQL on 127.0.0.1, makes the database frm
# afresh, and loads oracle-compat.sql, the schema and the data files given as arguments.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
ver=$(ls /usr/lib/postgresql | sort -V | tail -n 1)
pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main
pg_ctlcluster "$ver" main start >/dev/null 2>&1 || pg_ctlcluster "$ver" main status >/dev/null
su postgres -c "psql -q -v ON_ERROR_STOP=1" <<'SQL'
SET client_min_messages TO warning;
SELECT 'CREATE ROLE frm LOGIN PASSWORD ''frm''' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'frm')\gexec
DROP DATABASE IF EXISTS frm WITH (FORCE);
CREATE DATABASE frm OWNER frm;
SQL
for f in "$top/stubs/oracle-compat.sql" "$top/src/schema.sql" "$@"; do
    PGPASSWORD=frm psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U frm -d frm -f "$f"
done
