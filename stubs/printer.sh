#!/bin/sh
# The printer's stand-in: starts Debian's CUPS and adds the cups-pdf printer as the default where
# it is missing. Each job lands as a PDF in ~/PDF.
pgrep -x cupsd >/dev/null || { cupsd; sleep 1; }
lpstat -p PDF >/dev/null 2>&1 || { lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd && lpadmin -d PDF; }
