#!/usr/bin/env bash
# Stand-in for the office printer: CUPS with the cups-pdf queue "PDF" as default; a print lands as a PDF in ~/PDF.
set -e
for i in $(seq 60); do
  lpstat -r 2>/dev/null | grep -q "is running" && break
  pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
  sleep 0.5
done
lpstat -r | grep -q "is running" || { tail -20 /var/log/cups/error_log; exit 1; }
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
echo "printer: PDF (output in ~/PDF)"
