#!/usr/bin/env bash
# Stand-in for the RMM host's database server set-up: MariaDB on this machine (table names
# case-insensitive, events on), the user rmm/rmm, and the host's tables in database labtech.
# Usage: stubs/RmmHost/setup-db.sh   (as root; starts MariaDB if it is not running)
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
if [ ! -f /etc/mysql/mariadb.conf.d/99-rmmhost.cnf ]; then
    printf '[mysqld]\nlower_case_table_names = 1\nevent_scheduler = ON\n' > /etc/mysql/mariadb.conf.d/99-rmmhost.cnf
    if mysqladmin ping >/dev/null 2>&1; then mysqladmin shutdown; sleep 2; fi
fi
if ! mysqladmin ping >/dev/null 2>&1; then
    (mysqld_safe --user=mysql >/dev/null 2>&1 &)
    for _ in $(seq 1 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mysql -e "CREATE USER IF NOT EXISTS 'rmm'@'localhost' IDENTIFIED BY 'rmm'; GRANT ALL ON *.* TO 'rmm'@'localhost' WITH GRANT OPTION;
          CREATE DATABASE IF NOT EXISTS labtech;"
mysql labtech < "$here/HostSchema.sql"
