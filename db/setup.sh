#!/bin/bash
# Starts PostgreSQL when it is down, makes the radiology role and database when missing,
# loads db/schema.sql and then each SQL file named as an argument (e.g. tests/data.sql).
set -e
cd "$(dirname "$0")/.."
read -r version cluster _ status _ < <(pg_lsclusters -h | head -n1)
[ "$status" = online ] || pg_ctlcluster "$version" "$cluster" start
admin() { runuser -u postgres -- psql -qtA -c "$1"; }
[ "$(admin "SELECT 1 FROM pg_roles WHERE rolname='radiology'")" = 1 ] || admin "CREATE ROLE radiology LOGIN PASSWORD 'radiology'"
[ "$(admin "SELECT 1 FROM pg_database WHERE datname='radiology'")" = 1 ] || admin "CREATE DATABASE radiology OWNER radiology"
for f in db/schema.sql "$@"; do
    PGPASSWORD=radiology PGOPTIONS="-c client_min_messages=warning" psql -h 127.0.0.1 -U radiology -d radiology -q -v ON_ERROR_STOP=1 -f "$f"
done
