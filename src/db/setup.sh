#!/usr/bin/env bash
# Starts this machine's PostgreSQL cluster and creates the role and the two databases that the
# program's settings name: mcu (main, Form1.CONN) and mcu_remote (remote, Form1.RCONN). A database
# that is there is kept, unless --fresh is given.
set -e
here=$(cd "$(dirname "$0")" && pwd)
read -r version name port _ < <(pg_lsclusters -h)
cluster="$version $name"
# With no server answering, a socket lock left by the last one is stale, even where its PID is
# still taken (a zombie that nothing reaps, on a copy of this machine): PostgreSQL would refuse it.
if su postgres -c "pg_isready -q"; [ $? = 2 ]; then
    rm -f /var/run/postgresql/.s.PGSQL.$port.lock
fi
pg_ctlcluster $cluster start 2>/dev/null || true
for i in $(seq 60); do su postgres -c "pg_isready -q" && break; sleep 1; done
su postgres -c "pg_isready -q" || { echo "PostgreSQL did not start:"; tail -5 /var/log/postgresql/postgresql-*.log; exit 1; }
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
psql_su "-tc \"SELECT 1 FROM pg_roles WHERE rolname='mcu'\"" | grep -q 1 || psql_su "-c \"CREATE ROLE mcu LOGIN PASSWORD 'mcu'\""
for pair in mcu:mcu.sql mcu_remote:remote.sql; do
    db=${pair%%:*}
    [ "$1" = --fresh ] && psql_su "-c \"DROP DATABASE IF EXISTS $db\""
    psql_su "-tc \"SELECT 1 FROM pg_database WHERE datname='$db'\"" | grep -q 1 && continue
    psql_su "-c \"CREATE DATABASE $db OWNER mcu\""
    PGPASSWORD=mcu psql -v ON_ERROR_STOP=1 -q -h localhost -U mcu -d $db -f "$here/${pair#*:}"
done
