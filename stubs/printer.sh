#!/usr/bin/env bash
# Stand-in for the printer that the print preview of frmPasteMaximizado needs: Debian's CUPS with
# the cups-pdf virtual printer (printer-driver-cups-pdf) as the default queue "PDF". Mono finds
# printers through CUPS; with none, the preview answers "No printers are installed".
set -euo pipefail
lpstat -r 2>/dev/null | grep -q "is running" || /usr/sbin/cupsd
for _ in $(seq 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
