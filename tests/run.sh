#!/usr/bin/env bash
# Builds everything and runs the tests on their own database (pos_test: the example's seed with the
# partner server on ports 28080, 28443 and 28500), Xvfb and a fresh partner server.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -v q -nologo
dotnet build stubs/PartnerServer/PartnerServer.vbproj -v q -nologo
sed 's/:18080/:28080/; s/:18443/:28443/; s/18500/28500/' stubs/seed.sql > tests/bin/seed.sql
bash stubs/services.sh pos_test tests/bin/seed.sql stubs/ledger.txt 28080 28443 28500
export DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all
cd tests/bin/Debug/net48
timeout 1800 mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" Tests.dll -noshadow "$@"
