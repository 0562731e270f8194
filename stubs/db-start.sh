#!/usr/bin/env bash
# 代替: Oracle データベースの代わりの MariaDB を、自分のデータフォルダで 127.0.0.1:${MT2162_DB_PORT:-3307} に起動し、
# db/schema.sql と見本データ (stubs/sample-data.sql、または引数のファイル) を読み込む。毎回まっさらから作る。
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dir=${MT2162_DB_DIR:-/tmp/mt2162-db}
port=${MT2162_DB_PORT:-3307}
sock="$dir/mysqld.sock"
data=${1:-$here/sample-data.sql}

if [ -S "$sock" ]; then
  mariadb-admin --socket="$sock" -uroot shutdown 2>/dev/null || true
  sleep 1
fi
rm -rf "$dir" && mkdir -p "$dir"
userarg=()
[ "$(id -u)" = 0 ] && userarg=(--user=root)
mariadb-install-db --no-defaults "${userarg[@]}" --datadir="$dir/data" --auth-root-authentication-method=normal >"$dir/install.log" 2>&1
mariadbd --no-defaults "${userarg[@]}" --datadir="$dir/data" --socket="$sock" --port="$port" \
  --bind-address=127.0.0.1 --pid-file="$dir/mysqld.pid" --log-error="$dir/error.log" \
  --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci >/dev/null 2>&1 &
for _ in $(seq 60); do
  mariadb-admin --socket="$sock" -uroot ping >/dev/null 2>&1 && break
  sleep 0.5
done
mariadb --socket="$sock" -uroot <<SQL
CREATE DATABASE mt2162 CHARACTER SET utf8mb4;
CREATE USER 'mt2162'@'127.0.0.1' IDENTIFIED BY 'mt2162';
CREATE USER 'mt2162'@'localhost' IDENTIFIED BY 'mt2162';
GRANT ALL ON mt2162.* TO 'mt2162'@'127.0.0.1';
GRANT ALL ON mt2162.* TO 'mt2162'@'localhost';
SQL
mariadb --socket="$sock" -uroot --default-character-set=utf8mb4 mt2162 < "$here/../db/schema.sql"
[ -f "$data" ] && mariadb --socket="$sock" -uroot --default-character-set=utf8mb4 mt2162 < "$data"
echo "MariaDB: 127.0.0.1:$port database mt2162 (socket $sock)"
