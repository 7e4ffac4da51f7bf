#!/usr/bin/env bash
# Stand-in for SQL Server: stops what start.sh started in the same folder (default $AVI_SQL_DIR or /tmp/avi-sql).
dir=${1:-${AVI_SQL_DIR:-/tmp/avi-sql}}
for f in "$dir/standin.pid" "$dir/mysqld.pid"; do
    [ -f "$f" ] && kill "$(cat "$f")" 2> /dev/null
done
rm -f "$dir/standin.pid"
exit 0
