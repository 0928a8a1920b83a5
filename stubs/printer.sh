#!/usr/bin/env bash
# Stand-in for the office printer: CUPS with the cups-pdf queue "PDF" as default; a print lands as a PDF in ~/PDF.
set -e
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
echo "printer: PDF (output in ~/PDF)"
