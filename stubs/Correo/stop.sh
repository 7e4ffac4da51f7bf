#!/usr/bin/env bash
# Stops the stand-in mail server that start.sh started. Usage: stubs/Correo/stop.sh [folder]
dir=${1:-${AVI_CORREO_DIR:-/tmp/avi-correo}}
[ -f "$dir/msmtpd.pid" ] && kill "$(cat "$dir/msmtpd.pid")" 2> /dev/null
rm -f "$dir/msmtpd.pid"
