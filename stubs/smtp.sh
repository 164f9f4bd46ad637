#!/bin/sh
# Stand-in mail server: Debian's python3-aiosmtpd on 127.0.0.1:8025, keeping each message it
# receives in the Maildir $HOME/Maildir. Started in the background by .ci/run.
exec /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:8025 -c aiosmtpd.handlers.Mailbox "$HOME/Maildir"
