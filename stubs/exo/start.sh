#!/bin/bash
# Starts the MYOB EXO database stand-in: a MariaDB server of its own (data dir, 127.0.0.1 and a
# port of its own) holding database EXO, user exo, password exo, loaded fresh from exo.sql.
# Usage: stubs/exo/start.sh [port] [data dir]; the server's PID is written to <data dir>/pid.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${1:-13306}
data=${2:-/tmp/syredex-exo}
[ -f "$data/pid" ] && kill "$(cat "$data/pid")" 2>/dev/null && sleep 1
rm -rf "$data" && mkdir -p "$data"
mariadb-install-db --no-defaults --datadir="$data/db" --user=root --auth-root-authentication-method=normal --skip-test-db > "$data/install.log" 2>&1
mariadbd --no-defaults --datadir="$data/db" --socket="$data/s.sock" --pid-file="$data/s.pid" --port="$port" \
  --bind-address=127.0.0.1 --user=root --skip-name-resolve --lower-case-table-names=1 \
  --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci \
  --sql-mode=PIPES_AS_CONCAT,NO_ENGINE_SUBSTITUTION > "$data/server.log" 2>&1 &
echo $! > "$data/pid"
for i in $(seq 100); do
  mariadb-admin --no-defaults --socket="$data/s.sock" -uroot ping > /dev/null 2>&1 && break
  sleep 0.2
done
mariadb-admin --no-defaults --socket="$data/s.sock" -uroot ping > /dev/null || { tail -5 "$data/server.log"; exit 1; }
mariadb --no-defaults --socket="$data/s.sock" -uroot -e "CREATE DATABASE EXO; CREATE USER 'exo'@'%' IDENTIFIED BY 'exo'; GRANT ALL ON EXO.* TO 'exo'@'%';"
mariadb --no-defaults --socket="$data/s.sock" -uroot EXO < "$here/exo.sql"
