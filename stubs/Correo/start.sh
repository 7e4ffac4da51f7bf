#!/usr/bin/env bash
# Stand-in mail server for the test mail of AviParametrosGenerales (frmPruebaEnvioDeCorreo): Debian's msmtpd (package msmtp-mta)
# on loopback, asking for one account, keeping each mail it receives as a file in <folder>/buzon.
# Usage: stubs/Correo/start.sh [folder]  (default $AVI_CORREO_DIR or /tmp/avi-correo). Settings: SMTP_PORT (2525),
# SMTP_USUARIO / SMTP_PASSWORD (avi@localhost / avi). The screen then takes server 127.0.0.1, that port, user
# and password. Stop with stop.sh [folder].
set -euo pipefail
dir=${1:-${AVI_CORREO_DIR:-/tmp/avi-correo}}
export SMTP_PORT=${SMTP_PORT:-2525} SMTP_USUARIO=${SMTP_USUARIO:-avi@localhost} SMTP_PASSWORD=${SMTP_PASSWORD:-avi}
mkdir -p "$dir/buzon"
dir=$(cd "$dir" && pwd)
if [ -f "$dir/msmtpd.pid" ] && kill -0 "$(cat "$dir/msmtpd.pid")" 2> /dev/null; then
    kill "$(cat "$dir/msmtpd.pid")"
    sleep 0.5
fi
nohup msmtpd --interface=127.0.0.1 --port="$SMTP_PORT" --log="$dir/msmtpd.log" \
    --auth="$SMTP_USUARIO,printenv SMTP_PASSWORD" \
    --command="sh -c 'cat > \"\$0/\$(date +%s%N).eml\"' '$dir/buzon' --" > /dev/null 2>&1 &
echo $! > "$dir/msmtpd.pid"
for _ in $(seq 40); do (exec 3<> "/dev/tcp/127.0.0.1/$SMTP_PORT") 2> /dev/null && break; sleep 0.25; done
(exec 3<> "/dev/tcp/127.0.0.1/$SMTP_PORT")
echo "Mail server on 127.0.0.1:$SMTP_PORT, mailbox $dir/buzon"
