#!/usr/bin/env bash
# The test command: installs what is missing, builds, starts a throwaway MariaDB from
# db/schema.sql and the mail stand-in, and runs every test under one Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
bash setup.sh
export TMPDIR=${TMPDIR:-$(mktemp -d)} MONO_IOMAP=all
work=$(mktemp -d)
bash db/server.sh "$work/db"
bash stubs/smtp.sh "$work/mail" >"$work/smtp.log" 2>&1 &
smtp=$!
trap 'kill $smtp 2>/dev/null; bash db/server.sh "$work/db" stop || true; rm -rf "$work"' EXIT
export IXRATEC_MAILDIR="$work/mail"
xvfb-run -a -s "-screen 0 1600x1000x24 -noreset" dotnet test tests/IxraTec.Tests.vbproj
