#!/bin/sh
# Starts EW under Mono: installs what it needs at run time, builds when the program is absent,
# puts the system databases into GPath, sets up the PDF printer and a display, then runs it.
# Usage: bash run.sh [--setup]
set -e
cd "$(dirname "$0")"
SUDO=$([ "$(id -u)" = 0 ] || echo sudo)
OUT=src/bin/Debug/net48
GPATH="/usr/share/OBVATRA/The Earth Works 1904"

# Run-time packages, installed only when missing.
MISSING=""
for p in mono-complete libmono-sqlite4.0-cil xvfb sqlite3 cups printer-driver-cups-pdf fonts-ipafont-gothic fonts-ipafont-mincho; do
  dpkg -s "$p" >/dev/null 2>&1 || MISSING="$MISSING $p"
done
if [ -n "$MISSING" ]; then
  $SUDO apt-get update
  $SUDO env DEBIAN_FRONTEND=noninteractive apt-get install -y $MISSING
fi

[ -f "$OUT/EW.exe" ] || dotnet build src/EW.vbproj -c Debug

# The installer's job: the system databases in GPath, never overwriting the user's copies.
$SUDO install -d -o "$(id -u)" -g "$(id -g)" "$GPATH"
for f in System SysConf320; do
  [ -e "$GPATH/$f.ewj" ] || cp "$OUT/$f.ewj" "$GPATH/"
done

# The printer: cupsd and a cups-pdf queue named PDF, made the default when it is added.
up() { LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running"; }
up || $SUDO cupsd
i=0; until up || [ $i -ge 20 ]; do sleep 0.5; i=$((i + 1)); done
if ! lpstat -v PDF >/dev/null 2>&1; then
  $SUDO lpadmin -p PDF -v cups-pdf:/ -E -m "$(lpinfo -m | awk '/CUPS-PDF_opt/ {print $1; exit}')"
  $SUDO lpoptions -d PDF >/dev/null
fi

# `run.sh --setup` stops here: everything but the display and the program (used by .ci/run).
[ "${1:-}" = "--setup" ] && exit 0

# A display when there is none.
if [ -z "$DISPLAY" ]; then
  [ -e /tmp/.X11-unix/X99 ] || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
  export DISPLAY=:99
fi

FONTCONFIG_FILE="$PWD/fonts.conf" MONO_IOMAP=all exec mono "$OUT/EW.exe" "$@"
