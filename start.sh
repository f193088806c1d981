#!/usr/bin/env bash
# Starts the program the way a user runs it: MariaDB with the schema, the mail and printer
# stand-ins, then IxraTec.exe under Mono. With no display it starts Xvfb on :99, where
# "DISPLAY=:99 import -window root shot.png" takes a screenshot.
set -euo pipefail
cd "$(dirname "$0")"
bash setup.sh
export TMPDIR=${TMPDIR:-$(mktemp -d)} MONO_IOMAP=all
dotnet build src/IxraTec.vbproj
bash db/server.sh /tmp/ixratec-db
bash stubs/smtp.sh /tmp/ixratec-mail >/tmp/ixratec-smtp.log 2>&1 &
bash stubs/printer.sh
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1600x1000x24 -noreset >/tmp/ixratec-xvfb.log 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
cd src/bin/Debug/net48
exec mono IxraTec.exe
