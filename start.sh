#!/usr/bin/env bash
# Starts BradeRo on this machine against the stand-ins in stubs/: the receipt printer (CUPS queue
# Ricevute, pages in /tmp/ricevute.ps) and the ordering server on 127.0.0.1:$PORT (default 8085),
# to which the Domain setting of the built program points. Needs a display (DISPLAY, e.g. Xvfb).
set -e
cd "$(dirname "$0")"
port=${PORT:-8085}
stubs/printer.sh
dotnet build src/BradeRo.vbproj -v q -nologo
dotnet build stubs/OrderServer/OrderServer.vbproj -v q -nologo
mono stubs/OrderServer/bin/Debug/net48/OrderServer.exe "$port" "$PWD/stubs/orders.json" &
trap 'kill $!' EXIT
cd src/bin/Debug/net48
sed -i "s|<value>http[^<]*</value>|<value>http://127.0.0.1:$port</value>|" BradeRo.exe.config
MONO_IOMAP=all mono BradeRo.exe
