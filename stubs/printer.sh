#!/bin/bash
# Stand-in for a printer (a device): the CUPS server with a cups-pdf queue, PDF, made the default
# printer. What is printed lands as a PDF file in ~/PDF of the user who printed.
pgrep -x cupsd >/dev/null || cupsd
for try in 1 2 3 4 5; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
lpadmin -d PDF
