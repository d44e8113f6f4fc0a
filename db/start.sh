#!/usr/bin/env bash
# Starts the module's MariaDB on 127.0.0.1, port $HMDB_PORT (3316 when unset), with its data in
# .work/mariadb; creates the database hmdb and its user hmuser (password hmpass); loads db/schema.sql.
set -euo pipefail
cd "$(dirname "$0")/.."
PORT=${HMDB_PORT:-3316}
DIR=$PWD/.work/mariadb
SOCK=$PWD/.work/mariadb.sock
command -v mariadbd >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null; }
mkdir -p .work
[ -d "$DIR/mysql" ] || mariadb-install-db --no-defaults --datadir="$DIR" --auth-root-authentication-method=normal >/dev/null
if ! mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1; then
  mariadbd --no-defaults --datadir="$DIR" --socket="$SOCK" --port="$PORT" --bind-address=127.0.0.1 \
    --user=root --skip-name-resolve --lower-case-table-names=1 >.work/mariadb.log 2>&1 &
  for _ in $(seq 60); do mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb --no-defaults --socket="$SOCK" -uroot <<SQL
create database if not exists hmdb;
create user if not exists 'hmuser'@'%' identified by 'hmpass';
grant all on hmdb.* to 'hmuser'@'%';
SQL
mariadb --no-defaults --socket="$SOCK" -uroot hmdb <db/schema.sql
