#!/usr/bin/env bash
# Starts MariaDB in folder $1 (default /tmp/ixratec-db) on 127.0.0.1:3307 with the database, user
# and password of src/App.config. A new folder gets the tables of db/schema.sql; a folder used
# before keeps its data. "bash db/server.sh DIR stop" shuts the server down.
set -euo pipefail
D=${1:-/tmp/ixratec-db}
admin() { mariadb-admin --no-defaults -uroot --socket="$D/sock" "$@"; }
if [ "${2:-}" = stop ]; then
  admin shutdown
  exit 0
fi
if admin ping >/dev/null 2>&1; then
  echo "MariaDB already up (socket $D/sock)"
  exit 0
fi
nuevo=false
if [ ! -d "$D/data" ]; then
  mkdir -p "$D"
  mariadb-install-db --no-defaults --user=root --datadir="$D/data" --auth-root-authentication-method=normal >"$D/install.log" 2>&1
  nuevo=true
fi
/usr/sbin/mariadbd --no-defaults --user=root --datadir="$D/data" --socket="$D/sock" --port=3307 \
  --bind-address=127.0.0.1 --pid-file="$D/pid" >"$D/server.log" 2>&1 &
for _ in $(seq 60); do
  admin ping >/dev/null 2>&1 && break
  sleep 0.5
done
if $nuevo; then
  mariadb --no-defaults -uroot --socket="$D/sock" <<SQL
CREATE DATABASE ixratec CHARACTER SET utf8mb4;
CREATE USER 'ixratec'@'localhost' IDENTIFIED BY 'ixratec';
CREATE USER 'ixratec'@'127.0.0.1' IDENTIFIED BY 'ixratec';
GRANT ALL ON ixratec.* TO 'ixratec'@'localhost';
GRANT ALL ON ixratec.* TO 'ixratec'@'127.0.0.1';
SQL
  mariadb --no-defaults -uroot --socket="$D/sock" ixratec <"$(dirname "$0")/schema.sql"
fi
echo "MariaDB up on 127.0.0.1:3307 (socket $D/sock)"
