#!/bin/sh
# Starts LanteVia under Mono from its build output folder (where this script is copied).
# The program keeps its data in %SystemDrive%\Lanletec\LanteVia: here SystemDrive is a folder, by default
# <output>/run (or $LANTEVIA_RUN), and MONO_IOMAP=all lets the program's backslash paths work.
# The data folder is prepared on each start where something is missing:
#   SetupLanteVia.xml (data path LOCAL, database LanteVia.accdb, default user 1) and SetupSMS.xml (empty),
#   Base/BBDD with the blank and demo databases (LanteViaInicial.accdb, LanteViaDemo.accdb; refreshed each start),
#   RecetatorUSB/Base, Plantillas (the report template), the folders the PDFs are written to, and LanteVia.accdb as a copy of the blank database (the first start then asks for the
#   company data or loads the demo).
# stubs/cmd (Windows' cmd and robocopy for the backup) goes first on PATH.
# LANG is Spanish, as the program expects (dates, decimal comma).
# Without a display: xvfb-run -a ./lantevia.sh
set -e
OUT=$(cd "$(dirname "$0")" && pwd)
RUN=${LANTEVIA_RUN:-$OUT/run}
DATOS="$RUN/Lanletec/LanteVia"

mkdir -p "$DATOS/Base/BBDD" "$DATOS/RecetatorUSB" "$DATOS/Justificantes" "$DATOS/Pruebas" "$DATOS/Informes" "$DATOS/Consentimientos"
[ -d "$DATOS/Plantillas" ] || cp -r "$OUT/Plantillas" "$DATOS/"
[ -f "$DATOS/SetupLanteVia.xml" ] || cp "$OUT/SetupLanteVia.xml" "$DATOS/"
[ -f "$DATOS/SetupSMS.xml" ] || cp "$OUT/SetupSMS.xml" "$DATOS/"
cp "$OUT/Base/BBDD/LanteViaInicial.accdb" "$OUT/Base/BBDD/LanteViaDemo.accdb" "$DATOS/Base/BBDD/"
[ -d "$DATOS/RecetatorUSB/Base" ] || cp -r "$OUT/RecetatorUSB/Base" "$DATOS/RecetatorUSB/"
[ -f "$DATOS/LanteVia.accdb" ] || cp "$DATOS/Base/BBDD/LanteViaInicial.accdb" "$DATOS/LanteVia.accdb"

cd "$OUT"
SystemDrive=$RUN MONO_IOMAP=all LANG=es_ES.UTF-8 PATH="$OUT/stubs/cmd:$PATH" exec mono "$OUT/LanteVia.exe" "$@"
