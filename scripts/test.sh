#!/bin/bash
# Builds everything and runs every test on a clean checkout: installs the Debian packages it needs,
# starts MariaDB and loads the merchantu database, starts CUPS with its PDF printer (the printer's
# stand-in), restores and builds, starts the stand-in services, then runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v mariadbd >/dev/null || need+=(mariadb-server)
command -v cupsd >/dev/null || need+=(cups)
[ -e /usr/lib/cups/backend/cups-pdf ] || need+=(printer-driver-cups-pdf)
command -v pdftoppm >/dev/null || need+=(poppler-utils)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
bash 002_BrilaLia/db/setup.sh
bash scripts/printer.sh
dotnet build BrilaLia.slnx -nologo -v q
export MONO_IOMAP=all
mono stubs/Services/bin/Debug/net48/StandInServices.exe > /tmp/standin-test.log 2>&1 &
standin=$!
trap 'kill $standin 2>/dev/null || true' EXIT
for i in $(seq 1 40); do (exec 3<>/dev/tcp/127.0.0.1/8765) 2>/dev/null && break; sleep 0.25; done
# The exports write under C:\MerchantExportCOL: under Mono, folders of the working folder.
for d in 002_BrilaLia/tests/bin/Debug/net48 001_MerchantBLLWinForm/tests/bin/Debug/net48; do
  mkdir -p "$d/C:/MerchantExportCOL/guias" "$d/C:/MerchantExportCOL/inv" "$d/C:/MerchantExportCOL/return" "$d/C:/MerchantExport/Temp"
done
# One test project after the other: both use the one database and the stand-in's state.
rc=0
xvfb-run -a dotnet test 002_BrilaLia/tests/BrilaLia.Tests.vbproj --no-build -nologo || rc=1
xvfb-run -a dotnet test 001_MerchantBLLWinForm/tests/MerchantBLLWinForm.Tests.csproj --no-build -nologo || rc=1
exit $rc
