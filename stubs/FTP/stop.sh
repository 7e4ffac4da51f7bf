#!/usr/bin/env bash
# Stops the FTP server that start.sh started. Usage: stubs/FTP/stop.sh [folder]
dir=${1:-${AVI_FTP_DIR:-/tmp/avi-ftp}}
[ -f "$dir/pure-ftpd.pid" ] && kill "$(cat "$dir/pure-ftpd.pid")" 2> /dev/null
rm -f "$dir/pure-ftpd.pid"
exit 0
