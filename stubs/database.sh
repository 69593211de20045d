#!/bin/sh
# Stand-in for SQL Server: starts MariaDB on 127.0.0.1 (port 3306) in a throwaway data folder,
# with lower_case_table_names=1, creates the ini's user and loads src/Schema.sql (the ERP
# database, CreaWEB and ValroMex). "database.sh stop" stops it.
# The folder is DALVOTOR_DB (default /tmp/dalvotor-db).
set -e
here=$(cd "$(dirname "$0")" && pwd)
dir=${DALVOTOR_DB:-/tmp/dalvotor-db}
if [ -f "$dir/mariadb.pid" ]; then
  kill "$(cat "$dir/mariadb.pid")" 2>/dev/null || true
  while [ -S "$dir/mariadb.sock" ] && kill -0 "$(cat "$dir/mariadb.pid")" 2>/dev/null; do sleep 0.2; done
fi
[ "$1" = "stop" ] && exit 0
rm -rf "$dir"
mkdir -p "$dir"
mariadb-install-db --no-defaults --user=root --datadir="$dir/data" --auth-root-authentication-method=socket >"$dir/install.log" 2>&1
mariadbd --no-defaults --user=root --datadir="$dir/data" --socket="$dir/mariadb.sock" --pid-file="$dir/mariadb.pid" \
  --bind-address=127.0.0.1 --port=3306 --lower-case-table-names=1 --character-set-server=utf8mb4 \
  --log-error="$dir/error.log" --skip-log-bin >/dev/null 2>&1 &
i=0
until mariadb --no-defaults -S "$dir/mariadb.sock" -u root -e "select 1" >/dev/null 2>&1; do
  i=$((i + 1)); [ $i -gt 150 ] && { cat "$dir/error.log"; exit 1; }
  sleep 0.2
done
mariadb --no-defaults -S "$dir/mariadb.sock" -u root --default-character-set=utf8mb4 < "$here/../src/Schema.sql"
mariadb --no-defaults -S "$dir/mariadb.sock" -u root -e "CREATE USER 'dalvotor'@'127.0.0.1' IDENTIFIED BY 'dalvotor';
  GRANT ALL ON *.* TO 'dalvotor'@'127.0.0.1';"
echo "MariaDB pronto su 127.0.0.1:3306 ($dir)"
