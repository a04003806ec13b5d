#!/usr/bin/env bash
# Outside service for e-mail (J13): Debian's aiosmtpd as the SMTP server on this machine, one file per received mail (Maildir)
# in the folder given as $1 (default /tmp/shiftplan-mail). The account's host name smtp.agency.example is pointed at
# this machine by a hosts entry. Run as root (port 25).
box=${1:-/tmp/shiftplan-mail}
mkdir -p "$box/tmp" "$box/new" "$box/cur"
grep -q "smtp.agency.example" /etc/hosts || echo "127.0.0.1 smtp.agency.example" >> /etc/hosts
if ! pgrep -f "aiosmtpd.*127.0.0.1:25" >/dev/null; then
  nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$box" >/dev/null 2>&1 &
  sleep 1
fi
