#!/usr/bin/env bash
# The printer stand-in: CUPS with a PDF printer (Debian's printer-driver-cups-pdf) as the default
# printer, so that each print job becomes a PDF in ~/PDF of the printing user.
set -e
PATH="$PATH:/usr/sbin:/sbin"
running() { lpstat -r 2>/dev/null | grep -q "is running"; }
dpkg -s cups printer-driver-cups-pdf >/dev/null 2>&1 || { apt-get update -qq; DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null; }
running || service cups start >/dev/null
for i in 1 2 3 4 5 6 7 8 9 10; do running && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
