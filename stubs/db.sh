#!/bin/bash
# Stand-in for the Oracle server: starts MariaDB on this machine when it is not running and, when the
# database nnsmate is missing (or with --reset), creates it and the user nnsmate/nnsmate and loads
# ../src/DB/schema.sql and sample.sql (sample masters) with sql_mode=ORACLE.
set -e
cd "$(dirname "$0")"
up() { mariadb -uroot -e 'select 1' >/dev/null 2>&1; }
if ! up; then
  [ -d /var/lib/mysql/mysql ] || mariadb-install-db --user=mysql --datadir=/var/lib/mysql >/dev/null
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  # A server that was killed leaves its pid file; mysqld_safe refuses to start while that pid still exists.
  rm -f /run/mysqld/mysqld.pid
  setsid mysqld_safe --user=mysql --bind-address=127.0.0.1 >/run/mysqld/mysqld_safe.log 2>&1 < /dev/null &
  for i in $(seq 60); do up && break; sleep 1; done
  up || { cat /run/mysqld/mysqld_safe.log >&2; echo "db.sh: MariaDB did not start" >&2; exit 1; }
fi
if [ "$1" = --reset ] || ! mariadb -uroot -e 'use nnsmate' 2>/dev/null; then
  mariadb -uroot <<'SQL'
drop database if exists nnsmate;
create database nnsmate character set utf8mb4 collate utf8mb4_general_ci;
drop user if exists 'nnsmate'@'localhost', 'nnsmate'@'127.0.0.1';
create user 'nnsmate'@'localhost' identified by 'nnsmate';
create user 'nnsmate'@'127.0.0.1' identified by 'nnsmate';
grant all on nnsmate.* to 'nnsmate'@'localhost', 'nnsmate'@'127.0.0.1';
SQL
  cat ../src/DB/schema.sql sample.sql | mariadb -uroot --default-character-set=utf8mb4 \
    --init-command="set sql_mode='ORACLE'" nnsmate ||
    { mariadb -uroot -e 'drop database nnsmate'; echo "db.sh: loading failed" >&2; exit 1; }
fi
