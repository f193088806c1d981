#!/usr/bin/env bash
# Starts the program the way a user runs it: MariaDB with the schema, the mail stand-in, then
# IxraTec.exe under Mono (under Xvfb when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
bash setup.sh
export TMPDIR=${TMPDIR:-$(mktemp -d)} MONO_IOMAP=all
dotnet build src/IxraTec.vbproj
bash db/server.sh /tmp/ixratec-db
bash stubs/smtp.sh /tmp/ixratec-mail >/tmp/ixratec-smtp.log 2>&1 &
cd src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  mono IxraTec.exe
else
  xvfb-run -a -s "-screen 0 1600x1000x24 -noreset" mono IxraTec.exe
fi
