#!/bin/bash
# Starts the program: MariaDB (loading the database the first time only), the stand-in services
# (stubs/Services), CUPS with its PDF printer, then BrilaLia with MONO_IOMAP=all under the current display, or Xvfb :99 when
# there is none. Run from anywhere; the program's working folder is its build output folder.
set -euo pipefail
cd "$(dirname "$0")/.."
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v Xvfb >/dev/null || need+=(xvfb xauth)
command -v mariadbd >/dev/null || need+=(mariadb-server)
command -v cupsd >/dev/null || need+=(cups)
[ -e /usr/lib/cups/backend/cups-pdf ] || need+=(printer-driver-cups-pdf)
command -v pdftoppm >/dev/null || need+=(poppler-utils)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
bash 002_BrilaLia/db/setup.sh --start-only
bash scripts/printer.sh
[ -f 002_BrilaLia/src/bin/Debug/net48/BrilaLia.exe ] || dotnet build BrilaLia.slnx -nologo -v q
export MONO_IOMAP=all
if ! (exec 3<>/dev/tcp/127.0.0.1/8765) 2>/dev/null; then
  mono stubs/Services/bin/Debug/net48/StandInServices.exe > /tmp/standin.log 2>&1 &
fi
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
cd 002_BrilaLia/src/bin/Debug/net48
# The exports write under C:\MerchantExportCOL and C:\MerchantExport: under Mono these are folders of the working folder.
mkdir -p "C:/MerchantExportCOL/guias" "C:/MerchantExportCOL/inv" "C:/MerchantExportCOL/return" "C:/MerchantExport/Temp"
exec mono BrilaLia.exe
