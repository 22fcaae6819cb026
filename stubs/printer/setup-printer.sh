#!/bin/sh
# Stand-in for the prescription printer (RecetatorUSB): starts the CUPS scheduler if it is not
# running and adds a cups-pdf queue "RecetasPDF" as the default printer, so that each printed
# prescription lands as a PDF file. Needs Debian's cups and printer-driver-cups-pdf, run as root.
# Usage: setup-printer.sh [output folder]   (default /tmp/recetas-pdf)
set -e
SALIDA="${1:-/tmp/recetas-pdf}"
mkdir -p "$SALIDA"
chmod 1777 "$SALIDA"

# cups-pdf writes every job (any user, anonymous too) into the output folder.
CONF=/etc/cups/cups-pdf.conf
sed -i -e '/^Out /d' -e '/^AnonDirName /d' -e '/^UserUMask /d' "$CONF"
printf 'Out %s\nAnonDirName %s\nUserUMask 0000\n' "$SALIDA" "$SALIDA" >> "$CONF"

if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    i=0
    until lpstat -r 2>/dev/null | grep -q "is running"; do
        i=$((i + 1)); [ $i -gt 50 ] && { echo "cupsd did not start" >&2; exit 1; }
        sleep 0.2
    done
fi

lpadmin -p RecetasPDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d RecetasPDF
echo "Default printer: $(lpstat -d)  -> PDF files in $SALIDA"
