#!/usr/bin/env bash
# Stand-in for the PAC stamping and cancellation web services: stops what start.sh started in the same folder (default $AVI_PAC_DIR or /tmp/avi-pac).
dir=${1:-${AVI_PAC_DIR:-/tmp/avi-pac}}
[ -f "$dir/standin.pid" ] && kill "$(cat "$dir/standin.pid")" 2> /dev/null
rm -f "$dir/standin.pid"
exit 0
