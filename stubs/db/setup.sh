#!/usr/bin/env bash
# Sets up the stand-in host database: installs and starts PostgreSQL when missing, (re)creates
# the role and the database named in the App.config files, and loads schema.sql and sample.sql.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v pg_ctlcluster >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
fi
version=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$version main" || pg_createcluster "$version" main >/dev/null
# a server killed without a clean shutdown can hold its lock files a while: try until one answers
for _ in $(seq 60); do
  pg_ctlcluster "$version" main start >/dev/null 2>&1 || true
  pg_isready -q -h 127.0.0.1 && break
  sleep 1
done
psql_admin() { su postgres -c "psql -q -v ON_ERROR_STOP=1 $*"; }
psql_admin "-c \"DROP DATABASE IF EXISTS gdta\""
psql_admin "-c \"DROP ROLE IF EXISTS gdta\""
psql_admin "-c \"CREATE ROLE gdta LOGIN PASSWORD 'gdta'\""
psql_admin "-c \"CREATE DATABASE gdta OWNER gdta ENCODING 'UTF8' TEMPLATE template0\""
for f in schema.sql sample.sql; do
  PGPASSWORD=gdta psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U gdta -d gdta -f "$f"
done
echo "stand-in database gdta ready"
