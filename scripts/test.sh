#!/bin/bash
# Builds everything and runs every test on a clean checkout: installs the Debian packages it needs,
# starts MariaDB and loads the merchantu database, restores and builds, then runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v mariadbd >/dev/null || need+=(mariadb-server)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
bash 002_BrilaLia/db/setup.sh
dotnet build BrilaLia.slnx -nologo -v q
export MONO_IOMAP=all
xvfb-run -a dotnet test BrilaLia.slnx --no-build -nologo
