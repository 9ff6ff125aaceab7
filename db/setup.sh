#!/bin/bash
# (Re)creates role and database h1218ni on this machine's PostgreSQL and loads schema + sample data.
set -euo pipefail
cd "$(dirname "$0")"
V=$(ls /usr/lib/postgresql | sort -V | tail -1)
# postgres 権限で実行
as_pg() {
    if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"
    elif [ "$(id -un)" = postgres ]; then "$@"
    else sudo -u postgres "$@"; fi
}
pg_lsclusters -h | grep -q "^$V main" || pg_createcluster "$V" main >/dev/null
pg_lsclusters -h | grep -q "^$V main .* online" || pg_ctlcluster "$V" main start
for i in $(seq 30); do as_pg pg_isready -q && break; sleep 1; done
as_pg psql -q -v ON_ERROR_STOP=1 -d postgres >/dev/null <<'SQL'
SET client_min_messages = warning;
DROP DATABASE IF EXISTS h1218ni WITH (FORCE);
DROP ROLE IF EXISTS h1218ni;
CREATE ROLE h1218ni LOGIN PASSWORD 'h1218ni';
CREATE DATABASE h1218ni OWNER h1218ni ENCODING 'UTF8' TEMPLATE template0;
SQL
export PGPASSWORD=h1218ni
for f in schema.sql sample.sql; do
    psql -q -v ON_ERROR_STOP=1 -h localhost -U h1218ni -d h1218ni -f "$f" >/dev/null
done
# Oracle の DUAL（1 行表）を PostgreSQL に用意する
psql -q -v ON_ERROR_STOP=1 -h localhost -U h1218ni -d h1218ni -c "CREATE VIEW DUAL AS SELECT 'X' AS DUMMY" >/dev/null
