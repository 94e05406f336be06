#!/usr/bin/env bash
# Readies this machine for the three programs (README): Debian packages, the INI stand-in, the shipped
# settings and database under CommonApplicationData (/usr/share under Mono), and a CUPS PDF printer.
set -euo pipefail
cd "$(dirname "$0")"

packages="mono-runtime libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil libmono-system-configuration4.0-cil libmono-system-xml-linq4.0-cil
  mono-devel libmono-sqlite4.0-cil sqlite3 gcc libc6-dev xvfb xauth cups cups-client printer-driver-cups-pdf faketime"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages >/dev/null
fi

# KERNEL32's INI functions for RegAccess7, loaded with LD_PRELOAD.
gcc -shared -fPIC -O2 -o stubs/ini/libfccini.so stubs/ini/ini.c

# Settings and the database, where the programs look for them; an existing file is kept.
share=/usr/share
mkdir -p "$share/Software/FileCreateChecker" "$share/FileCreateChecker"
cp -n 002_fccOldDataCleanUp/settings/Server.sreg "$share/Software/FileCreateChecker/Server.sreg"
cp -n 003_fccWatcher/settings/Client.sreg "$share/Software/FileCreateChecker/Client.sreg"
[ -f "$share/FileCreateChecker/fccDatabase.fcc" ] || sqlite3 "$share/FileCreateChecker/fccDatabase.fcc" < 002_fccOldDataCleanUp/db/fccDatabase.sql
mkdir -p /tmp/fccwatch

# The print preview needs a printer: CUPS with a PDF queue as the default.
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
