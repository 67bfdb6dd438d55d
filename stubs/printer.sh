#!/usr/bin/env bash
# Stand-in for the restaurant's receipt printer: a CUPS queue "Ricevute" (Generic PostScript) whose
# pages land in a PostScript file, /tmp/ricevute.ps unless another path is given. Installs CUPS
# when missing and starts cupsd when it is not running; safe to run twice.
set -e
out=${1:-/tmp/ricevute.ps}
command -v cupsd >/dev/null || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y cups; }
if ! grep -q '^FileDevice Yes' /etc/cups/cups-files.conf; then
  echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
  pkill -x cupsd && sleep 1 || true
fi
lpstat -r 2>/dev/null | grep -q 'is running' || /usr/sbin/cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
lpadmin -p Ricevute -E -v "file://$out" -m drv:///sample.drv/generic.ppd
echo "Printer Ricevute prints to $out"
