#!/bin/sh
# Stand-in for the output side of the Windows virtual printer "PDFCreator": a cups-pdf
# PostProcessing script. cups-pdf calls it, with the job owner's rights, after each PDF is
# written: $1 = the PDF file, $2 = user name, $3 = user name as given to cups-pdf.
# It moves the PDF to the one file the program waits for (its setting pdfCreatorOutputFileName).
# That path is read from the file written by stubs/cups-pdf/setup.sh:
#   /etc/cups/shiftplan-pdf-target   (one line: the full path of the PDF)
conf=/etc/cups/shiftplan-pdf-target
[ -r "$conf" ] || exit 0
target=$(head -n 1 "$conf")
[ -n "$target" ] || exit 0
mkdir -p "$(dirname "$target")"
# Copy beside the target, then rename: the program never sees a half-written file.
cp "$1" "$target.part" && mv -f "$target.part" "$target" && rm -f "$1"
