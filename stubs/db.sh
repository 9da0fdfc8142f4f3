#!/usr/bin/env bash
# Stand-in for the database server (SQL Server, Oracle or Access in the field): starts Debian's
# MariaDB on 127.0.0.1 with its own data folder, creates the database and its user, and loads
# src/schema.sql, the dialect functions and any .sql files named as arguments. A second call
# finds the server running and only loads the files again.
set -euo pipefail
cd "$(dirname "$0")/.."
DIR=${LANVILOR_DBDIR:-/tmp/lanvilor-db}
PORT=${LANVILOR_DBPORT:-3307}
SOCK=$DIR/mysqld.sock
if ! mariadb-admin --socket="$SOCK" ping >/dev/null 2>&1; then
  if [ ! -d "$DIR/data/mysql" ]; then
    mkdir -p "$DIR/data"
    mariadb-install-db --user=root --datadir="$DIR/data" >"$DIR/install.log" 2>&1
  fi
  mariadbd --user=root --datadir="$DIR/data" --socket="$SOCK" --port="$PORT" --bind-address=127.0.0.1 \
    --pid-file="$DIR/mysqld.pid" --log-error="$DIR/error.log" </dev/null >/dev/null 2>&1 &
  for _ in $(seq 60); do
    mariadb-admin --socket="$SOCK" ping >/dev/null 2>&1 && break
    sleep 1
  done
fi
mariadb --socket="$SOCK" <<SQL
CREATE DATABASE IF NOT EXISTS lanvilor CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'lanvilor'@'localhost' IDENTIFIED BY 'lanvilor';
CREATE USER IF NOT EXISTS 'lanvilor'@'%' IDENTIFIED BY 'lanvilor';
GRANT ALL ON lanvilor.* TO 'lanvilor'@'localhost';
GRANT ALL ON lanvilor.* TO 'lanvilor'@'%';
SQL
for f in src/schema.sql stubs/dialect.sql "$@"; do
  mariadb --socket="$SOCK" lanvilor <"$f"
done
