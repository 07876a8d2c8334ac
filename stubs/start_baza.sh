#!/usr/bin/env bash
# Stand-in for the Optima company database: starts the local PostgreSQL server, makes the role and
# database that App.config names (127.0.0.1, optima/optima) and loads optima.sql into it.
set -e
cd "$(dirname "$0")"
pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null
su postgres -c "psql -q -v ON_ERROR_STOP=1" <<'SQL'
SELECT 'CREATE ROLE optima LOGIN PASSWORD ''optima''' WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'optima')\gexec
SELECT 'CREATE DATABASE optima OWNER optima' WHERE NOT EXISTS (SELECT FROM pg_database WHERE datname = 'optima')\gexec
SQL
PGPASSWORD=optima psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U optima -d optima -f optima.sql
