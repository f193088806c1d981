#!/usr/bin/env bash
# Stand-in for the billing mail server that EnvioMail names: Debian's python3-aiosmtpd on
# 127.0.0.1:2525 (host and port in src/App.config), no SSL, storing each mail it receives in the
# Maildir $1 (default /tmp/ixratec-mail), where it can be read.
D=${1:-/tmp/ixratec-mail}
mkdir -p "$D/cur" "$D/new" "$D/tmp"
exec /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$D"
