#!/usr/bin/env bash
# Stand-in for the PAC stamping and cancellation web services: builds and starts it, and waits until it answers.
# Usage: stubs/PAC/start.sh [folder]   (folder: record of stamped UUIDs, the stand-in's certificate, log; default
# $AVI_PAC_DIR or /tmp/avi-pac). Settings: PAC_PORT (8085); PAC_XSLT, the folder with cadenaoriginal_3_2 / 3_3 /
# 4_0.xslt that checks each Sello (default clsFactura's data folder; without it the Sello is checked only against the
# certificate's key size). The program's settings then name http://127.0.0.1:8085/timbrado.asmx (both stamping
# proxies) and http://127.0.0.1:8085/cancelacion.asmx. Stop with stop.sh [folder].
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dir=${1:-${AVI_PAC_DIR:-/tmp/avi-pac}}
export PAC_PORT=${PAC_PORT:-8085} PAC_XSLT=${PAC_XSLT:-$here/../../clsFactura/data}
mkdir -p "$dir"
dir=$(cd "$dir" && pwd)
export PAC_DIR=$dir

if [ -f "$dir/standin.pid" ] && kill -0 "$(cat "$dir/standin.pid")" 2> /dev/null; then
    kill "$(cat "$dir/standin.pid")"
    sleep 0.5
fi
dotnet build "$here/PAC.vbproj" -c Release -o "$dir/standin" -nologo -v q > "$dir/build.log" 2>&1 \
    || { cat "$dir/build.log"; exit 1; }
nohup dotnet "$dir/standin/PAC.dll" > "$dir/standin.log" 2>&1 &
echo $! > "$dir/standin.pid"
for _ in $(seq 120); do (: < "/dev/tcp/127.0.0.1/$PAC_PORT") 2> /dev/null && break; sleep 0.5; done
kill -0 "$(cat "$dir/standin.pid")" 2> /dev/null && (: < "/dev/tcp/127.0.0.1/$PAC_PORT") 2> /dev/null \
    || { cat "$dir/standin.log"; exit 1; }
echo "PAC stand-in on http://127.0.0.1:$PAC_PORT/ ($dir)"
