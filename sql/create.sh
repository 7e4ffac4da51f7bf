#!/usr/bin/env bash
# Creates the program's databases in MariaDB, anew: AVI5 from tables/ then procedures/ beside this script,
# SAT and Addendas from SAT/ and Addendas/ (same layout). The arguments go to the mariadb client,
# e.g.  sql/create.sh --no-defaults -S /tmp/avi-sql/mysqld.sock -uroot
set -euo pipefail
dir=$(cd "$(dirname "$0")" && pwd)
for db in AVI5 SAT Addendas EMCL; do
    src=$dir
    [ "$db" = AVI5 ] || src=$dir/$db
    mariadb "$@" --default-character-set=utf8mb4 -e "DROP DATABASE IF EXISTS \`$db\`;
        CREATE DATABASE \`$db\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;"
    for f in "$src"/tables/*.sql "$src"/procedures/*.sql; do
        [ -e "$f" ] || continue
        mariadb "$@" --default-character-set=utf8mb4 "$db" < "$f" || { echo "create.sh: $f failed" >&2; exit 1; }
    done
done
