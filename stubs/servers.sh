#!/usr/bin/env bash
# Starts the servers that stand in for the outside world on this machine, for runs and tests:
# - an SMTP server on port 25 of 127.0.0.1 (stubs/smtpd.py) that keeps each message it receives,
#   byte for byte, in the maildir $SMARTMAIL_MAILDIR (default /tmp/smartmail-mail);
# - dnsmasq on 127.0.0.1 with MX records: example.test -> localhost (the SMTP server above),
#   unreachable.test -> 127.0.0.2 (where nothing listens), fallback.test -> 127.0.0.2 then
#   localhost, scripted.test -> 127.0.0.3 (where a test may listen) then localhost; point the
#   dnsapi stand-in at it with SMARTMAIL_DNS_SERVER=127.0.0.1;
# - cupsd with a cups-pdf queue "PDF" as the default printer (pages land as PDF files).
# Each is started only when it is not running yet.
set -u
maildir=${SMARTMAIL_MAILDIR:-/tmp/smartmail-mail}
mkdir -p "$maildir/tmp" "$maildir/new" "$maildir/cur"

if ! (exec 3<>/dev/tcp/127.0.0.1/25) 2>/dev/null; then
  nohup /usr/bin/python3 "$(dirname "$0")/smtpd.py" 127.0.0.1 25 "$maildir" >/tmp/smartmail-smtp.log 2>&1 &
fi

if [ ! -s /tmp/smartmail-dnsmasq.pid ] || ! kill -0 "$(cat /tmp/smartmail-dnsmasq.pid)" 2>/dev/null; then
  dnsmasq --listen-address=127.0.0.1 --bind-interfaces --port=53 --no-resolv --no-hosts \
    --mx-host=example.test,localhost,10 --mx-host=unreachable.test,127.0.0.2,10 \
    --mx-host=fallback.test,127.0.0.2,10 --mx-host=fallback.test,localhost,20 \
    --mx-host=scripted.test,127.0.0.3,10 --mx-host=scripted.test,localhost,20 \
    --pid-file=/tmp/smartmail-dnsmasq.pid
fi

if ! pgrep -x cupsd >/dev/null; then
  cupsd
fi
for i in $(seq 1 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
if ! lpstat -p PDF >/dev/null 2>&1; then
  ppd=$(find /usr/share/ppd -name 'CUPS-PDF_opt.ppd' | head -1)
  lpadmin -p PDF -E -v cups-pdf:/ -P "$ppd"
  lpadmin -d PDF
fi

for i in $(seq 1 50); do (exec 3<>/dev/tcp/127.0.0.1/25) 2>/dev/null && break; sleep 0.2; done
