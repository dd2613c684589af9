#!/bin/bash
# Starts MariaDB (127.0.0.1:3306, user rainbow) and Firebird 3 (127.0.0.1:3050, user RAINBOW, database
# $D/minifaktura.fdb with stubs/minifaktura.sql) as background processes; does nothing for a server already up.
set -e
D=/var/tmp/rainbow-db; PW=rainbow-pw  # the App.config files name this folder
cd "$(dirname "$0")/.."; mkdir -p "$D"
if ! mariadb-admin --no-defaults -uroot --socket="$D/mysqld.sock" ping >/dev/null 2>&1; then
  [ -d "$D/data" ] || mariadb-install-db --no-defaults --user=root --datadir="$D/data" --auth-root-authentication-method=normal >"$D/install.log" 2>&1
  nohup /usr/sbin/mariadbd --no-defaults --user=root --datadir="$D/data" --socket="$D/mysqld.sock" --pid-file="$D/mysqld.pid" \
    --port=3306 --bind-address=127.0.0.1 --skip-name-resolve --character-set-server=utf8mb4 \
    --collation-server=utf8mb4_general_ci --log-error="$D/mariadb.log" >/dev/null 2>&1 &
  for i in $(seq 60); do mariadb-admin --no-defaults -uroot --socket="$D/mysqld.sock" ping >/dev/null 2>&1 && break; sleep 1; done
  mariadb --no-defaults -uroot --socket="$D/mysqld.sock" -e "CREATE USER IF NOT EXISTS 'rainbow'@'127.0.0.1' IDENTIFIED BY '$PW'; GRANT ALL PRIVILEGES ON *.* TO 'rainbow'@'127.0.0.1';"
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null; then
  # the user is set up through embedded access, before the server locks the security database
  echo "CREATE OR ALTER USER RAINBOW PASSWORD '$PW' USING PLUGIN Srp; GRANT CREATE DATABASE TO USER RAINBOW; COMMIT;" \
    | isql-fb -q -user SYSDBA /var/lib/firebird/3.0/system/security3.fdb
  nohup /usr/sbin/firebird >"$D/firebird.log" 2>&1 &
  for i in $(seq 30); do (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null && break; sleep 1; done
fi
if [ ! -f "$D/minifaktura.fdb" ]; then
  { echo "CREATE DATABASE '127.0.0.1:$D/minifaktura.fdb' USER 'RAINBOW' PASSWORD '$PW' DEFAULT CHARACTER SET UTF8;"; cat stubs/minifaktura.sql; } | isql-fb -q
fi
mariadb-admin --no-defaults -urainbow -p$PW -h127.0.0.1 ping >/dev/null
echo "SELECT COUNT(*) FROM BAS_CUSTOMERS;" | isql-fb -q -user RAINBOW -password $PW "127.0.0.1:$D/minifaktura.fdb" >/dev/null
echo "servers up: MariaDB 127.0.0.1:3306, Firebird 127.0.0.1:3050 ($D/minifaktura.fdb)"
