#!/usr/bin/env bash
# Builds the program and starts it under Mono against the demo company of the DI API stand-in,
# made from stubs/demo-company.sql on the first start; under Xvfb where no display is set.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build -v q --nologo 001_ValrabexGeneralObjects/src
out=001_ValrabexGeneralObjects/src/bin/Debug/net48
mkdir -p "$out/companies"
[ -f "$out/companies/SBODEMO.sqlite" ] || sqlite3 "$out/companies/SBODEMO.sqlite" < stubs/demo-company.sql
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$out/ValrabexGeneralObjects.exe"; fi
exec mono "$out/ValrabexGeneralObjects.exe"
