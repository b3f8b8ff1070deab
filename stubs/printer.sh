#!/usr/bin/env bash
# The printer stand-in: starts Debian's CUPS where it is installed and not running, with a PDF printer as the
# default, so that the program's printing lands in ~/PDF.
command -v cupsd >/dev/null || exit 0
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
lpadmin -d PDF 2>/dev/null || true
# Text jobs (line-printer files) reach the PDF printer through pdftops: pdftocairo keeps their text as text.
lpadmin -p PDF -o pdftops-renderer-default=pdftocairo 2>/dev/null || true
