#!/usr/bin/env bash
# Starts MariaDB on 127.0.0.1:3306 if it is not running yet (installed from Debian's mariadb-server).
set -euo pipefail
if mysqladmin -uroot status >/dev/null 2>&1; then exit 0; fi
mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld 2>/dev/null || true
[ -d /var/lib/mysql/mysql ] || mysql_install_db --user=mysql >/dev/null
(mysqld_safe --user=mysql --bind-address=127.0.0.1 --port=3306 --sql-mode=NO_ENGINE_SUBSTITUTION >/dev/null 2>&1 &)
for i in $(seq 1 60); do mysqladmin -uroot status >/dev/null 2>&1 && exit 0; sleep 1; done
echo "MariaDB did not start" >&2; exit 1
