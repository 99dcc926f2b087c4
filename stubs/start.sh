#!/usr/bin/env bash
# Starts both stand-ins on this machine, each fresh: the Nebim SQL Server stand-in with a new sample
# database in PostgreSQL (127.0.0.1:1433, see NebimSqlStub/setup-db.sh) and the T-Soft service
# stand-in (http://127.0.0.1:8080/rest1/), whose calls are printed to ${TSOFT_LOG:-/tmp/tsoft-stub.log}.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
bash "$here/NebimSqlStub/setup-db.sh"
pkill -f TsoftStub.dll || true
dotnet build -v q -nologo -o "$here/TsoftStub/bin/out" "$here/TsoftStub/TsoftStub.vbproj" >/dev/null
nohup dotnet "$here/TsoftStub/bin/out/TsoftStub.dll" "http://127.0.0.1:8080/rest1/" >"${TSOFT_LOG:-/tmp/tsoft-stub.log}" 2>&1 &
for i in $(seq 30); do (echo >/dev/tcp/127.0.0.1/8080) 2>/dev/null && exit 0; sleep 1; done
echo "T-Soft stand-in did not start" >&2; exit 1
