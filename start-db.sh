#!/usr/bin/env bash
# Starts Debian's MariaDB for elmeTra on 127.0.0.1:3108 with a data folder of its own,
# creates the user that src/App.config names and loads src/schema.sql. Run again, it does no harm.
set -e
cd "$(dirname "$0")"
dir=${ELMETRA_DB_DIR:-/tmp/elmetra-db}
sql="mariadb --socket=$dir/mysqld.sock -uroot"
if ! $sql -e "SELECT 1" >/dev/null 2>&1; then
    [ -d "$dir/data/mysql" ] || mariadb-install-db --user=root --datadir="$dir/data" >/dev/null 2>&1
    mariadbd --user=root --datadir="$dir/data" --socket="$dir/mysqld.sock" --pid-file="$dir/mysqld.pid" \
        --port=3108 --bind-address=127.0.0.1 --skip-name-resolve --character-set-server=utf8mb4 \
        --log-error="$dir/error.log" >/dev/null 2>&1 &
    for i in $(seq 60); do $sql -e "SELECT 1" >/dev/null 2>&1 && break; sleep 1; done
fi
$sql -e "CREATE USER IF NOT EXISTS 'elmetra'@'%' IDENTIFIED BY 'elmetra';
    GRANT ALL ON cpm.* TO 'elmetra'@'%'; GRANT ALL ON clinic.* TO 'elmetra'@'%';"
$sql < src/schema.sql
