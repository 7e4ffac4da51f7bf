#!/usr/bin/env bash
# Builds the solution, starts MariaDB and the SQL Server stand-in (stubs/SqlServer), the PDF printer
# (stubs/Impresora), the mail server (stubs/Correo), the PAC stand-in (stubs/PAC) and the FTP server (stubs/FTP), and runs the tests
# under Xvfb, on databases made anew (AVI_BASES_NUEVAS=1). Needs the Debian packages that .ci/run installs and the .NET SDK.
set -euo pipefail
cd "$(dirname "$0")"
export AVI_BASES_NUEVAS=1 MONO_IOMAP=all LANG=es_MX.UTF-8 FONTCONFIG_FILE=$PWD/Principal/src/fonts.conf
# Mono's file dialog opens on the folder it used last (~/.mono/mwf_config) or, when a test has removed it, on the
# Desktop, and refuses to open a file while its folder does not exist.
mkdir -p "$HOME/Desktop"
stubs/SqlServer/start.sh
stubs/Impresora/start.sh
stubs/Correo/start.sh
stubs/PAC/start.sh
stubs/FTP/start.sh
dotnet build PuntoDeVenta.sln -nologo -v q
# A test left waiting on a window stops the run after 40 minutes instead of holding it.
timeout -k 30 2400 xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/Pruebas/Pruebas.vbproj --no-build -nologo "$@"
