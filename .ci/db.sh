#!/usr/bin/env bash
# Starts PostgreSQL (standing in for the Oracle server) and creates the h2554mh database
# from src/DB when it is missing. Usage: bash .ci/db.sh [--reset]
set -e
here=$(cd "$(dirname "$0")/.." && pwd)
if ! pg_lsclusters -h 2>/dev/null | grep -q online; then
    # a lock left by a server of an earlier machine image stops the start
    for lock in /var/run/postgresql/.s.PGSQL.*.lock; do
        [ -f "$lock" ] && ! ps -p "$(head -1 "$lock")" -o comm= | grep -q postgres && rm -f "$lock" "${lock%.lock}"
    done
    pg_ctlcluster 15 main start
fi
db=${H2554MH_DB:-h2554mh}
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -qAt $*"; }
if [ "$1" = "--reset" ]; then
    psql_su "-c 'DROP DATABASE IF EXISTS $db'"
fi
if [ "$(psql_su "-c \"SELECT 1 FROM pg_roles WHERE rolname='h2554mh'\"")" != "1" ]; then
    psql_su "-c \"CREATE ROLE h2554mh LOGIN PASSWORD 'h2554mh'\""
fi
if [ "$(psql_su "-c \"SELECT 1 FROM pg_database WHERE datname='$db'\"")" != "1" ]; then
    psql_su "-c 'CREATE DATABASE $db OWNER h2554mh'"
    for f in H2554MH.sql H2554MH_data.sql; do
        PGPASSWORD=h2554mh psql -v ON_ERROR_STOP=1 -q -h localhost -U h2554mh -d $db -f "$here/src/DB/$f"
    done
fi
