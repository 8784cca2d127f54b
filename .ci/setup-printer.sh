#!/bin/bash
# Stand-in printer: CUPS with its PDF printer (Debian's cups and printer-driver-cups-pdf), made the
# default printer, so that the program's Print writes a PDF (into ~/PDF) and Preview and Page Setup
# have a printer. Run as root; installs the packages when missing; safe to run again.
set -e
if ! command -v cupsd >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null
fi
# Start the scheduler unless something (systemd) already runs it.
if ! LC_ALL=C lpstat -r 2>/dev/null | grep -qx "scheduler is running"; then
    cupsd
    for i in $(seq 1 30); do
        LC_ALL=C lpstat -r 2>/dev/null | grep -qx "scheduler is running" && break
        sleep 0.5
    done
fi
# The queue PDF (the package makes it itself where CUPS ran at install time).
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
