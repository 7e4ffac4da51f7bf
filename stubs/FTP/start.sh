#!/usr/bin/env bash
# FTP server of the web site for aviPaginaWeb (logo and slider images of ucPaginaWeb): Debian's pure-ftpd (package
# pure-ftpd) on loopback, with one virtual account whose files land in <folder>/sitio (the site's folder
# images/ is made there). Usage: stubs/FTP/start.sh [folder]  (default $AVI_FTP_DIR or /tmp/avi-ftp).
# Settings: FTP_PORT (2121), FTP_USUARIO / FTP_PASSWORD (avi / avi). The program then takes ServidorFTPWeb
# 127.0.0.1, PuertoFTPWeb ":<port>", that user and password, CarpetaImagesWeb "images". Stop with stop.sh [folder].
set -euo pipefail
dir=${1:-${AVI_FTP_DIR:-/tmp/avi-ftp}}
FTP_PORT=${FTP_PORT:-2121} FTP_USUARIO=${FTP_USUARIO:-avi} FTP_PASSWORD=${FTP_PASSWORD:-avi}
mkdir -p "$dir/sitio/images"
dir=$(cd "$dir" && pwd)
"$(dirname "$0")/stop.sh" "$dir"
chown -R nobody:nogroup "$dir/sitio"
rm -f "$dir/usuarios" "$dir/usuarios.pdb"
printf '%s\n%s\n' "$FTP_PASSWORD" "$FTP_PASSWORD" |
    pure-pw useradd "$FTP_USUARIO" -u nobody -g nogroup -d "$dir/sitio" -f "$dir/usuarios" > /dev/null
# pure-pw hashes with argon2 at a cost of seconds per login; a SHA-512 crypt hash logs in at once.
hash=$(openssl passwd -6 "$FTP_PASSWORD")
awk -F: -v OFS=: -v h="$hash" '{ $2 = h; print }' "$dir/usuarios" > "$dir/usuarios.nuevo" && mv "$dir/usuarios.nuevo" "$dir/usuarios"
pure-pw mkdb "$dir/usuarios.pdb" -f "$dir/usuarios"
pure-ftpd -S "127.0.0.1,$FTP_PORT" -l "puredb:$dir/usuarios.pdb" -E -A -H -p 30000:30099 \
    -g "$dir/pure-ftpd.pid" -B
for _ in $(seq 40); do (exec 3<> "/dev/tcp/127.0.0.1/$FTP_PORT") 2> /dev/null && break; sleep 0.25; done
(exec 3<> "/dev/tcp/127.0.0.1/$FTP_PORT")
echo "FTP server on 127.0.0.1:$FTP_PORT, user $FTP_USUARIO, files in $dir/sitio"
