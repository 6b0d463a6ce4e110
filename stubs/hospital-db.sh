#!/usr/bin/env bash
# Stand-in for the hospital's database server: installs Debian's MariaDB when missing, starts it
# on 127.0.0.1 and loads hospital.sql (safe to run again).
set -e
here=$(cd "$(dirname "$0")" && pwd)
if ! command -v mysqld >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null
fi
if ! mysqladmin ping >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (mysqld_safe --user=mysql --bind-address=127.0.0.1 >/dev/null 2>&1 &)
  for _ in $(seq 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mysql < "$here/hospital.sql"
