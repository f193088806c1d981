#!/usr/bin/env bash
# Installs from Debian what the build, the tests and the program need and a new machine lacks:
# Mono (runs the net48 program), Xvfb, MariaDB, ImageMagick, poppler-utils, python3-aiosmtpd (the
# mail stand-in) and CUPS with cups-pdf (the printer stand-in). The .NET SDK comes with the machine.
set -euo pipefail
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb)
command -v mariadbd >/dev/null || [ -x /usr/sbin/mariadbd ] || need+=(mariadb-server)
[ -x /usr/bin/convert ] || need+=(imagemagick)
command -v pdftotext >/dev/null || need+=(poppler-utils)
/usr/bin/python3 -c 'import aiosmtpd' 2>/dev/null || need+=(python3-aiosmtpd)
[ -x /usr/sbin/cupsd ] || need+=(cups)
[ -e /usr/lib/cups/backend/cups-pdf ] || need+=(printer-driver-cups-pdf)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y "${need[@]}"
fi
