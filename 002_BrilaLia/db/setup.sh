#!/bin/bash
# Starts MariaDB if it is not answering and (re)loads database merchantu: schema.sql, procedures.sql, seed.sql.
# Run as root (socket auth). Safe to run again: the database is dropped and created fresh.
set -e
cd "$(dirname "$0")"
if ! mysqladmin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null 2>&1 || { mkdir -p /run/mysqld; chown mysql:mysql /run/mysqld; (mysqld_safe >/dev/null 2>&1 &); }
  for i in $(seq 1 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 0.5; done
  mysqladmin ping >/dev/null 2>&1 || { echo "MariaDB did not start" >&2; exit 1; }
fi
# The program writes amounts and ids as quoted text built from the screens: no strict mode.
if [ -d /etc/mysql/mariadb.conf.d ] && [ ! -f /etc/mysql/mariadb.conf.d/60-merchantu.cnf ]; then
  printf '[mysqld]\nsql_mode = ERROR_FOR_DIVISION_BY_ZERO,NO_ENGINE_SUBSTITUTION\n' > /etc/mysql/mariadb.conf.d/60-merchantu.cnf
fi
mariadb -e "SET GLOBAL sql_mode = 'ERROR_FOR_DIVISION_BY_ZERO,NO_ENGINE_SUBSTITUTION'"
# --start-only: leave an existing database as it is.
if [ "${1:-}" = "--start-only" ] && mariadb -e 'use merchantu' 2>/dev/null; then exit 0; fi
mariadb <<'SQL'
DROP DATABASE IF EXISTS merchantu;
CREATE DATABASE merchantu CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'merchant'@'localhost' IDENTIFIED BY 'merchant';
CREATE USER IF NOT EXISTS 'merchant'@'127.0.0.1' IDENTIFIED BY 'merchant';
ALTER USER 'merchant'@'localhost' IDENTIFIED BY 'merchant';
ALTER USER 'merchant'@'127.0.0.1' IDENTIFIED BY 'merchant';
GRANT ALL PRIVILEGES ON merchantu.* TO 'merchant'@'localhost';
GRANT ALL PRIVILEGES ON merchantu.* TO 'merchant'@'127.0.0.1';
FLUSH PRIVILEGES;
SQL
for f in schema.sql procedures.sql seed.sql; do
  mariadb --default-character-set=utf8mb4 merchantu < "$f"
done
echo "merchantu loaded"
