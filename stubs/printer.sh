#!/bin/sh
# Stand-in printer: Debian's CUPS with the cups-pdf driver as the default printer "PDF".
# Whatever is printed lands as a PDF in $HOME/PDF. Run as root; started by .ci/run.
set -e
mkdir -p "$HOME/PDF"
sed -i "s|^#\?Out .*|Out $HOME/PDF|" /etc/cups/cups-pdf.conf
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
