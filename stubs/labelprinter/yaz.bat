#!/bin/sh
# Stand-in for yaz.bat, the batch file beside the program that FListe's "Barkod Bas" runs as
# `yaz.bat out.txt` (Shell, current directory) to send the label text to the label printer.
# On Windows such a file copies its argument to the printer port (copy /b %1 LPT1). Under Mono the
# program's Shell starts this file directly, so it is a shell script with the exec bit set.
# It sends the file, byte for byte, to the printer device named in LABEL_PRINTER (for instance
# /dev/usb/lp0 or a named pipe); with none set it appends it to labelprinter.out in the current
# directory, which stands for the printer's paper.
[ -n "$1" ] && [ -r "$1" ] || { echo "yaz.bat: no label file: $1" >&2; exit 1; }
cat "$1" >> "${LABEL_PRINTER:-labelprinter.out}"
