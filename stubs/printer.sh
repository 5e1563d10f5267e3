#!/usr/bin/env bash
# Printer stand-in: Mono prints only through CUPS, so this starts cupsd and, when there is no
# default printer, adds a cups-pdf queue named PDF as the default; a printed report lands as a PDF
# in ~/PDF/. Used by stubs/run.sh and .ci/run.
pgrep -x cupsd > /dev/null || cupsd
for _ in $(seq 50); do lpstat -r > /dev/null 2>&1 && break; sleep 0.1; done
if ! lpstat -d 2> /dev/null | grep -q "^system default destination"; then
    lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2> /dev/null
    lpadmin -d PDF
fi
