#!/usr/bin/env bash
# Sets up the printer device that stands in for a real printer: CUPS with a cups-pdf printer.
# Run as root, after `apt-get install cups printer-driver-cups-pdf`. Works without systemd
# (starts cupsd directly) and may be run again (idempotent).
# Usage: setup-cups.sh [printer name, default PDF]
# The cups-pdf output of a job goes to the submitting user's ~/PDF (Out in /etc/cups/cups-pdf.conf).
set -euo pipefail
PRINTER="${1:-PDF}"

running() { lpstat -r 2>/dev/null | grep -q "is running"; }
if ! running; then
    /usr/sbin/cupsd
    for _ in $(seq 1 50); do
        running && break
        sleep 0.2
    done
fi
running || { echo "cupsd did not start" >&2; exit 1; }

if ! lpstat -p "$PRINTER" >/dev/null 2>&1; then
    PPD="$(lpinfo -m | awk '/CUPS-PDF_opt\.ppd/ && !f {print $1; f=1}')"
    lpadmin -p "$PRINTER" -E -v cups-pdf:/ -m "${PPD:-lsb/usr/cups-pdf/CUPS-PDF_opt.ppd}" 2>/dev/null
fi
cupsenable "$PRINTER"
cupsaccept "$PRINTER"
lpstat -p "$PRINTER"
