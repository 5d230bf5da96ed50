#!/usr/bin/env bash
# Stand-in printer for the print jobs (DalleTix File > Print): starts CUPS when it is not running
# and makes a cups-pdf queue "PDF" the default printer; each print lands as a PDF in ~/PDF.
set -eu
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
