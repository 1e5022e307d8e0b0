#!/bin/bash
# Printer for the program: Debian's cups with a cups-pdf queue named PDF, set as the default printer
# (Mono's print preview needs an installed printer). Printed pages land as PDF files in ~/PDF.
# Usage: stubs/printer.sh   (starts cupsd if it is not running and adds the queue once)
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 1 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
fi
lpadmin -d PDF
