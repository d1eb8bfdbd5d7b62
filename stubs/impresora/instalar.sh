#!/usr/bin/env bash
# Stand-in for the ticket printer: a CUPS queue named as Conf.ini [DATOS] IMPRESORAPOS, whose backend (ticket,
# beside this script) writes each page job to a PDF (Debian's cups-pdf) and keeps each raw job (drawer kick, cut,
# plain-text tickets) as job_ID.raw, both in /var/spool/ticket/QUEUE. Installs the packages, starts cupsd if it
# is not running, adds or refreshes the queue, prints the folder.
# Usage: bash stubs/impresora/instalar.sh [Conf.ini]   (default: 041_RenreRonet/src/Conf.ini)
set -euo pipefail
cd "$(dirname "$0")/../.."
conf=${1:-041_RenreRonet/src/Conf.ini}
cola=$(sed -n '/^\[DATOS\]/,/^\[/s/^IMPRESORAPOS=//p' "$conf" | tr -d '\r' | head -n 1)
[ -n "$cola" ] || { echo "instalar.sh: $conf names no IMPRESORAPOS in [DATOS]" >&2; exit 1; }
if ! dpkg -s cups printer-driver-cups-pdf poppler-utils > /dev/null 2>&1; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq
  apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf poppler-utils > /dev/null
fi
install -m 700 stubs/impresora/ticket /usr/lib/cups/backend/ticket
dir=/var/spool/ticket/$cola
mkdir -p "$dir"
printf 'Out %s\nGrp lpadmin\nDecodeHexStrings 1\n' "$dir" > "/etc/cups/cups-pdf-$cola.conf"
lpstat -r 2> /dev/null | grep -qx "scheduler is running" || cupsd
for _ in $(seq 50); do lpstat -r 2> /dev/null | grep -qx "scheduler is running" && break; sleep 0.2; done
lpadmin -p "$cola" -E -v "ticket:$dir" -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2> /dev/null
echo "$dir"
