#!/usr/bin/env bash
# Installs what a fresh Debian machine lacks (the .NET SDK is taken as there), starts the receipt
# printer's stand-in, builds and runs the tests on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
apt-get update -q
DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends \
  mono-complete xvfb xauth cups ghostscript poppler-utils fonts-dejavu-core
stubs/printer.sh
xvfb-run -a dotnet test tests/BradeRo.Tests.vbproj
