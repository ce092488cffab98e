#!/usr/bin/env bash
# Starts the example host with its database (pos, from stubs/seed.sql), Xvfb and the partner
# server on stubs/ledger.txt. "bash example/run.sh center" uses the card center (ValuePOSLIB)
# for Value Design instead of the SOAP service.
set -e
cd "$(dirname "$0")/.."
dotnet build example/Example.vbproj -v q -nologo > /dev/null
dotnet build stubs/PartnerServer/PartnerServer.vbproj -v q -nologo > /dev/null
bash stubs/services.sh pos stubs/seed.sql stubs/ledger.txt 18080 18443 18500
[ "$1" = center ] && mysql pos -e "UPDATE ValueDesign_ConfigSetting SET IsUseServiceAPI = 0"
export DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all
exec mono example/bin/Debug/net48/Example.exe
