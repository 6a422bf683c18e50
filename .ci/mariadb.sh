#!/usr/bin/env bash
# Installs (if missing) and starts the local MariaDB that stands in for SQL Server, and makes the user bf/bf
# (password login from 127.0.0.1, rights to create databases). Safe to run again: it only does what is missing.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
if ! command -v mysqld_safe >/dev/null; then
  apt-get update -qq && apt-get install -y -qq mariadb-server >/dev/null
fi
if ! mysqladmin ping --silent >/dev/null 2>&1; then
  [ -d /var/lib/mysql/mysql ] || mysql_install_db --user=mysql --datadir=/var/lib/mysql >/dev/null
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  # Table names are case-insensitive, as on SQL Server.
  setsid mysqld_safe --user=mysql --bind-address=127.0.0.1 --lower-case-table-names=1 --max-connections=1000 </dev/null >/dev/null 2>&1 &
  for _ in $(seq 60); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 1; done
  mysqladmin ping --silent >/dev/null 2>&1 || { echo "MariaDB did not answer" >&2; exit 1; }
fi
# Debian's root logs in through the unix socket only; programs and tests log in as bf over TCP.
mariadb -e "CREATE USER IF NOT EXISTS 'bf'@'127.0.0.1' IDENTIFIED BY 'bf';
CREATE USER IF NOT EXISTS 'bf'@'localhost' IDENTIFIED BY 'bf';
GRANT ALL PRIVILEGES ON *.* TO 'bf'@'127.0.0.1';
GRANT ALL PRIVILEGES ON *.* TO 'bf'@'localhost';
SET GLOBAL max_connections = 1000;"
