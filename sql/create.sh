#!/usr/bin/env bash
# Creates the program's databases in MariaDB where they don't exist yet: AVI5 from tables/ then procedures/
# beside this script, SAT, Addendas and EMCL from their folders (same layout); a database that exists keeps
# its data. With AVI_BASES_NUEVAS=1 (the test run) they are dropped and created anew. The arguments go to
# the mariadb client, e.g.  sql/create.sh --no-defaults -S /tmp/avi-sql/mysqld.sock -uroot
set -euo pipefail
dir=$(cd "$(dirname "$0")" && pwd)
for db in AVI5 SAT Addendas EMCL; do
    src=$dir
    [ "$db" = AVI5 ] || src=$dir/$db
    if [ "${AVI_BASES_NUEVAS:-0}" = 1 ]; then
        mariadb "$@" -e "DROP DATABASE IF EXISTS \`$db\`;"
    elif [ -n "$(mariadb "$@" -N -e "SHOW DATABASES LIKE '$db'")" ]; then
        continue
    fi
    mariadb "$@" --default-character-set=utf8mb4 -e "CREATE DATABASE \`$db\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;"
    for f in "$src"/tables/*.sql "$src"/procedures/*.sql; do
        [ -e "$f" ] || continue
        mariadb "$@" --default-character-set=utf8mb4 "$db" < "$f" || { echo "create.sh: $f failed" >&2; exit 1; }
    done
done
