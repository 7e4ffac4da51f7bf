#!/usr/bin/env bash
# Stand-in for SQL Server: starts a private MariaDB, creates the databases from sql/ that it lacks
# (AVI_BASES_NUEVAS=1: all of them anew), starts the stand-in,
# and waits until both answer. Usage: stubs/SqlServer/start.sh [folder]   (folder: data, sockets, logs;
# default $AVI_SQL_DIR or /tmp/avi-sql). Settings: MARIADB_PORT (3307), TDS_PORT (14330),
# MARIADB_USER / MARIADB_PASSWORD (avi / avi). The program then connects with
# "Data Source=127.0.0.1,14330;Initial Catalog=AVI5;User ID=avi;Password=avi". Stop with stop.sh [folder].
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dir=${1:-${AVI_SQL_DIR:-/tmp/avi-sql}}
export MARIADB_PORT=${MARIADB_PORT:-3307} TDS_PORT=${TDS_PORT:-14330}
export MARIADB_USER=${MARIADB_USER:-avi} MARIADB_PASSWORD=${MARIADB_PASSWORD:-avi}
mkdir -p "$dir/tmp"
dir=$(cd "$dir" && pwd)
sock=$dir/mysqld.sock
root=(--no-defaults -S "$sock" -uroot)
user=$(id -un)

if [ ! -d "$dir/data/mysql" ]; then
    mariadb-install-db --no-defaults --datadir="$dir/data" --user="$user" --lower-case-table-names=1 \
        --auth-root-authentication-method=normal --skip-test-db > "$dir/install.log" 2>&1
fi
if ! mariadb-admin "${root[@]}" ping > /dev/null 2>&1; then
    mariadbd --no-defaults --datadir="$dir/data" --socket="$sock" --port="$MARIADB_PORT" \
        --bind-address=127.0.0.1 --tmpdir="$dir/tmp" --pid-file="$dir/mysqld.pid" --log-error="$dir/mysqld.log" --user="$user" \
        --lower-case-table-names=1 --max-connections=500 \
        --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci > /dev/null 2>&1 &
    for _ in $(seq 120); do mariadb-admin "${root[@]}" ping > /dev/null 2>&1 && break; sleep 0.5; done
    mariadb-admin "${root[@]}" ping > /dev/null
fi
mariadb "${root[@]}" -e "CREATE USER IF NOT EXISTS '$MARIADB_USER'@'127.0.0.1' IDENTIFIED BY '$MARIADB_PASSWORD';
    GRANT ALL ON *.* TO '$MARIADB_USER'@'127.0.0.1';"
"$here/../../sql/create.sh" "${root[@]}"

if [ -f "$dir/standin.pid" ] && kill -0 "$(cat "$dir/standin.pid")" 2> /dev/null; then
    kill "$(cat "$dir/standin.pid")"
    sleep 0.5
fi
dotnet build "$here/SqlServer.vbproj" -c Release -o "$dir/standin" -nologo -v q > "$dir/build.log" 2>&1 \
    || { cat "$dir/build.log"; exit 1; }
nohup dotnet "$dir/standin/SqlServer.dll" > "$dir/standin.log" 2>&1 &
echo $! > "$dir/standin.pid"
for _ in $(seq 120); do (: < "/dev/tcp/127.0.0.1/$TDS_PORT") 2> /dev/null && break; sleep 0.5; done
kill -0 "$(cat "$dir/standin.pid")" 2> /dev/null && (: < "/dev/tcp/127.0.0.1/$TDS_PORT") 2> /dev/null \
    || { cat "$dir/standin.log"; exit 1; }
echo "MariaDB on 127.0.0.1:$MARIADB_PORT, SQL Server stand-in on 127.0.0.1:$TDS_PORT ($dir)"
