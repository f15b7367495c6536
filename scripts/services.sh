#!/usr/bin/env bash
# Installs what this machine lacks (Debian packages), then starts the outside parts on
# 127.0.0.1: MariaDB with the company database (glvouchers) and the tests' one
# (glvouchers_test, made anew each time), an FTP server for the documents and an HTTP server
# over the same folder. Whatever already answers is left running.
set -euo pipefail
cd "$(dirname "$0")/.."
RUN=${GL_RUN_DIR:-/tmp/glvouchers-run}
DB_PORT=13306 FTP_PORT=12121 WEB_PORT=18021
SOCK=$RUN/mysql/mysql.sock

need=""
for p in mono-complete xvfb xauth openbox mariadb-server python3-pyftpdlib xdg-utils; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $need
fi

mkdir -p "$RUN/docs"
if ! mariadb -S "$SOCK" -e 'select 1' >/dev/null 2>&1; then
  if [ ! -d "$RUN/mysql/mysql" ]; then
    mariadb-install-db --user=mysql --datadir="$RUN/mysql" >"$RUN/install-db.log" 2>&1
  fi
  chown -R mysql:mysql "$RUN/mysql"
  nohup mariadbd --user=mysql --datadir="$RUN/mysql" --socket="$SOCK" --pid-file="$RUN/mysql/mysql.pid" \
    --bind-address=127.0.0.1 --port=$DB_PORT >"$RUN/mariadb.log" 2>&1 &
  for i in $(seq 60); do
    mariadb -S "$SOCK" -e 'select 1' >/dev/null 2>&1 && break
    sleep 1
  done
fi
if ! mariadb -S "$SOCK" -e 'use glvouchers' >/dev/null 2>&1; then
  mariadb -S "$SOCK" -e 'create database glvouchers'
  mariadb -S "$SOCK" glvouchers <db/schema.sql
  mariadb -S "$SOCK" glvouchers <db/sample.sql
fi
mariadb -S "$SOCK" -e 'drop database if exists glvouchers_test; create database glvouchers_test'
mariadb -S "$SOCK" glvouchers_test <db/schema.sql
mariadb -S "$SOCK" -e "create user if not exists 'gl'@'127.0.0.1' identified by 'gl-pass';
  grant all on glvouchers.* to 'gl'@'127.0.0.1'; grant all on glvouchers_test.* to 'gl'@'127.0.0.1'"

if ! (exec 3<>/dev/tcp/127.0.0.1/$FTP_PORT) 2>/dev/null; then
  nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p $FTP_PORT -d "$RUN/docs" -u gl -P gl-pass -w \
    >"$RUN/ftp.log" 2>&1 &
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/$WEB_PORT) 2>/dev/null; then
  nohup /usr/bin/python3 -m http.server $WEB_PORT --bind 127.0.0.1 --directory "$RUN/docs" \
    >"$RUN/web.log" 2>&1 &
fi
for port in $FTP_PORT $WEB_PORT; do
  for i in $(seq 30); do
    (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break
    sleep 0.5
  done
done
echo "MariaDB on 127.0.0.1:$DB_PORT, FTP on :$FTP_PORT and HTTP on :$WEB_PORT over $RUN/docs"
