#!/bin/bash
# Starts PostgreSQL 15 (Debian package postgresql) on 127.0.0.1:5432, sets the password of user
# postgres to "postgres", creates database etds if missing and loads schema.sql (idempotent).
# Run as root (CI) or as a user with sudo. Usage: bash database/start-postgres.sh
set -e
DIR="$(cd "$(dirname "$0")" && pwd)"
VER=15
as_pg() { if [ "$(id -u)" = 0 ]; then su postgres -c "$*"; else sudo -u postgres bash -c "$*"; fi; }
if ! pg_lsclusters -h 2>/dev/null | grep -q "^$VER *main"; then
  as_pg "pg_createcluster $VER main" || pg_createcluster $VER main
fi
CONF=/etc/postgresql/$VER/main/postgresql.conf
grep -q "^listen_addresses = '127.0.0.1'" $CONF || echo "listen_addresses = '127.0.0.1'" >> $CONF
grep -q "^port = 5432" $CONF || sed -i "s/^port = .*/port = 5432/" $CONF
if ! pg_lsclusters -h | grep -q "^$VER *main .*online"; then
  if [ "$(id -u)" = 0 ]; then pg_ctlcluster $VER main start; else sudo pg_ctlcluster $VER main start; fi
fi
for i in $(seq 1 30); do pg_isready -h 127.0.0.1 -p 5432 -q && break; sleep 1; done
as_pg "psql -q -p 5432 -c \"ALTER USER postgres PASSWORD 'postgres'\""
as_pg "psql -p 5432 -tAc \"SELECT 1 FROM pg_database WHERE datname='etds'\"" | grep -q 1 || as_pg "createdb -p 5432 etds"
PGPASSWORD=postgres psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p 5432 -U postgres -d etds -f "$DIR/schema.sql"
echo "PostgreSQL ready: Host=127.0.0.1;Port=5432;Database=etds;Username=postgres;Password=postgres"
