#!/usr/bin/env bash
# Starts the project's own MariaDB as root on 127.0.0.1:3306 with a data folder of its own (default /tmp/oa-mariadb),
# creates database OA and user office (password office, as in Start/src/config/DBMSsettings.xml; all privileges,
# so tests can make databases of their own) and loads the server schema Start/src/DATA/server.sql.
# Running it again while the server is up only reloads the schema (IF NOT EXISTS).
set -euo pipefail
cd "$(dirname "$0")/.."
D="${OA_MARIADB_DIR:-/tmp/oa-mariadb}"
SOCK="$D/mysqld.sock"
if ! mysqladmin --socket="$SOCK" ping > /dev/null 2>&1; then
  if [ ! -d "$D/data/mysql" ]; then
    mkdir -p "$D/data"
    mariadb-install-db --user=root --datadir="$D/data" > "$D/install.log" 2>&1
  fi
  service mariadb stop > /dev/null 2>&1 || true # the package's own service would hold the port
  nohup mariadbd --user=root --datadir="$D/data" --port=3306 --bind-address=127.0.0.1 --socket="$SOCK" \
    --pid-file="$D/mariadb.pid" --skip-log-bin > "$D/mariadb.log" 2>&1 &
  for _ in $(seq 60); do mysqladmin --socket="$SOCK" ping > /dev/null 2>&1 && break; sleep 1; done
fi
mysql --socket="$SOCK" -uroot <<'SQL'
CREATE DATABASE IF NOT EXISTS OA CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'office'@'127.0.0.1' IDENTIFIED BY 'office';
CREATE USER IF NOT EXISTS 'office'@'localhost' IDENTIFIED BY 'office';
GRANT ALL PRIVILEGES ON *.* TO 'office'@'127.0.0.1';
GRANT ALL PRIVILEGES ON *.* TO 'office'@'localhost';
SQL
mysql --socket="$SOCK" -uroot OA < Start/src/DATA/server.sql
echo "MariaDB on 127.0.0.1:3306, database OA, user office"
