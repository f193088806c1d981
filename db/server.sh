#!/usr/bin/env bash
# Starts a throwaway MariaDB in folder $1 (default /tmp/ixratec-db) on 127.0.0.1:3307, with the
# database, user and password of src/App.config and the tables of db/schema.sql.
# "bash db/server.sh DIR stop" shuts it down.
set -euo pipefail
D=${1:-/tmp/ixratec-db}
if [ "${2:-}" = stop ]; then
  mariadb-admin --no-defaults -uroot --socket="$D/sock" shutdown
  exit 0
fi
here=$(cd "$(dirname "$0")" && pwd)
rm -rf "$D" && mkdir -p "$D"
mariadb-install-db --no-defaults --user=root --datadir="$D/data" --auth-root-authentication-method=normal >"$D/install.log" 2>&1
/usr/sbin/mariadbd --no-defaults --user=root --datadir="$D/data" --socket="$D/sock" --port=3307 \
  --bind-address=127.0.0.1 --pid-file="$D/pid" >"$D/server.log" 2>&1 &
for _ in $(seq 60); do
  mariadb-admin --no-defaults -uroot --socket="$D/sock" ping >/dev/null 2>&1 && break
  sleep 0.5
done
mariadb --no-defaults -uroot --socket="$D/sock" <<SQL
CREATE DATABASE ixratec CHARACTER SET utf8mb4;
CREATE USER 'ixratec'@'localhost' IDENTIFIED BY 'ixratec';
CREATE USER 'ixratec'@'127.0.0.1' IDENTIFIED BY 'ixratec';
GRANT ALL ON ixratec.* TO 'ixratec'@'localhost';
GRANT ALL ON ixratec.* TO 'ixratec'@'127.0.0.1';
SQL
mariadb --no-defaults -uroot --socket="$D/sock" ixratec <"$here/schema.sql"
echo "MariaDB up on 127.0.0.1:3307 (socket $D/sock)"
