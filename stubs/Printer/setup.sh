#!/bin/bash
# Stand-in for a printer: starts CUPS and adds the queue "SytaVan" (output discarded; the report
# engine stand-in writes the print itself), the default printer, so that Mono's System.Drawing.Printing
# finds one. Idempotent.
set -e
cd "$(dirname "$0")"
grep -q "^FileDevice Yes" /etc/cups/cups-files.conf || echo "FileDevice Yes" >> /etc/cups/cups-files.conf
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p SytaVan >/dev/null 2>&1 || lpadmin -p SytaVan -E -v file:///dev/null -P "$PWD/SytaVan.ppd" 2>/dev/null
lpadmin -d SytaVan
