#!/usr/bin/env bash
# Printer for the program: Debian's CUPS with a PDF queue (cups-pdf) as the default printer, so that
# tickets, notes and reports print to PDF files. Needs the packages cups and printer-driver-cups-pdf.
set -euo pipefail
s=""
[ "$(id -u)" = 0 ] || s=sudo
pgrep -x cupsd > /dev/null || $s cupsd
for _ in $(seq 60); do lpstat -r > /dev/null 2>&1 && break; sleep 0.5; done
if ! lpstat -p PDF > /dev/null 2>&1; then
    $s lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
fi
$s lpadmin -d PDF
lpstat -p PDF
