#!/usr/bin/env bash
# Starts the program: builds it, starts MariaDB and the SQL Server stand-in (stubs/SqlServer), the PDF
# printer (stubs/Impresora), the mail server (stubs/Correo), the PAC stand-in (stubs/PAC) and the FTP server (stubs/FTP), and opens
# the main window (under Xvfb when there is no display) in its own folder, where the report templates and the
# modules it starts by name (clsVentas's quotation printer) are.
set -euo pipefail
cd "$(dirname "$0")"
stubs/SqlServer/start.sh
stubs/Impresora/start.sh
stubs/Correo/start.sh
stubs/PAC/start.sh
stubs/FTP/start.sh
dotnet build Principal/src/Principal.vbproj -nologo -v q
export MONO_IOMAP=all LANG=es_MX.UTF-8 FONTCONFIG_FILE=$PWD/Principal/src/fonts.conf
cd Principal/src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then exec mono Principal.exe; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono Principal.exe
