#!/bin/sh
# Stand-in set-up for the Windows virtual printer "PDFCreator" (the program's pdfPrinterName):
# a CUPS queue named PDFCreator, the default one, on Debian's cups-pdf, whose PostProcessing script
# (stubs/cups-pdf/postprocess.sh) moves each finished PDF to the file the program waits for.
# Run as root. Installs nothing; only configures and starts cupsd when it is not running.
#   usage: setup.sh [PDF target path]
# The target path (argument, else $SHIFTPLAN_PDF_TARGET, else "/tmp/PDFCreator Output/document.pdf")
# is written to /etc/cups/shiftplan-pdf-target for postprocess.sh; the program's setting
# pdfCreatorOutputFileName must name the same path.
set -e
target=${1:-${SHIFTPLAN_PDF_TARGET:-/tmp/PDFCreator Output/document.pdf}}
here=$(cd "$(dirname "$0")" && pwd)
chmod 755 "$here/postprocess.sh"
printf '%s\n' "$target" > /etc/cups/shiftplan-pdf-target
chmod 644 /etc/cups/shiftplan-pdf-target
mkdir -p "$(dirname "$target")"

conf=/etc/cups/cups-pdf.conf
sed -i '/^PostProcessing[[:space:]]/d' "$conf"
echo "PostProcessing $here/postprocess.sh" >> "$conf"

if lpstat -r 2>&1 | grep -q "not running"; then
    /usr/sbin/cupsd
    i=0
    while lpstat -r 2>&1 | grep -q "not running" && [ $i -lt 50 ]; do sleep 0.2; i=$((i+1)); done
fi
lpadmin -p PDFCreator -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDFCreator
lpstat -r
lpstat -p PDFCreator
