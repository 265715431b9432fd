#!/usr/bin/env bash
# Stand-in for the Oracle server: installs PostgreSQL from Debian's packages where it is missing,
# starts it on this machine, creates the log-in user and its database, and loads the Oracle data
# dictionary views of oracle-dictionary.sql into that database. Not Oracle.
# Settable: IV_USER, IV_PASSWORD, IV_DATABASE (all three default to indexviewer); run as root.
set -e
cd "$(dirname "$0")"
if ! ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql
fi
ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main
pg_ctlcluster "$ver" main status >/dev/null || pg_ctlcluster "$ver" main start
psql_() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; }
psql_ -v u="${IV_USER:-indexviewer}" -v p="${IV_PASSWORD:-indexviewer}" -v d="${IV_DATABASE:-indexviewer}" <<'SQL'
SELECT NOT EXISTS (SELECT FROM pg_roles WHERE rolname = :'u') AS new_role \gset
\if :new_role
CREATE ROLE :"u" LOGIN;
\endif
ALTER ROLE :"u" PASSWORD :'p';
SELECT NOT EXISTS (SELECT FROM pg_database WHERE datname = :'d') AS new_db \gset
\if :new_db
CREATE DATABASE :"d" OWNER :"u";
\endif
SQL
psql_ -d "${IV_DATABASE:-indexviewer}" < oracle-dictionary.sql
