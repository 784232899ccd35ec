#!/usr/bin/env bash
# Starts the real FTP and POP3 servers the FTP and POP3 jobs use, on 127.0.0.1 (run as root):
# vsftpd on port 21 for the local user ftpuser, dovecot's POP3 on port 110 for user01, both with
# the password given as the first argument (controlli by default). Each start empties user01's
# mailbox and puts three messages in it.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
password=${1:-controlli}

id ftpuser >/dev/null 2>&1 || useradd -m -s /bin/bash ftpuser
echo "ftpuser:$password" | chpasswd
mkdir -p /var/run/vsftpd/empty
pkill -x vsftpd || true
for i in $(seq 50); do pgrep -x vsftpd >/dev/null || break; sleep 0.1; done
vsftpd "$here/vsftpd.conf"

mail=/tmp/controlli-mail
pkill -x dovecot || true
for i in $(seq 50); do pgrep -x dovecot >/dev/null || break; sleep 0.1; done
rm -rf "$mail"
mkdir -p "$mail/run" "$mail/state" "$mail/user01/Maildir/new" "$mail/user01/Maildir/cur" "$mail/user01/Maildir/tmp"
echo "user01:{PLAIN}$password" > "$mail/users"
for n in 1 2 3; do
    printf 'From: meter%s@example.com\r\nTo: user01@example.com\r\nSubject: Reading %s\r\nDate: Mon, 15 Jan 2024 10:0%s:00 +0000\r\nMessage-ID: <reading%s@example.com>\r\n\r\nMeter %s\r\nReading 00%s234\r\n' \
        "$n" "$n" "$n" "$n" "$n" "$n" > "$mail/user01/Maildir/new/100000000$n.M1P1.controlli"
done
chown -R mail:mail "$mail/user01"
dovecot -c "$here/dovecot.conf"
for i in $(seq 50); do
    (exec 3<>/dev/tcp/127.0.0.1/21 && exec 4<>/dev/tcp/127.0.0.1/110) 2>/dev/null && exit 0
    sleep 0.1
done
echo "servers did not start" >&2
exit 1
