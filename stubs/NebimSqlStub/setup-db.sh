#!/usr/bin/env bash
# Part of the Nebim database stand-in: starts PostgreSQL if it is down, makes the role and a fresh
# database with the schema and sample data, then builds and starts the SQL Server stand-in
# (TDS on 127.0.0.1:${NEBIM_PORT:-1433}) in the background, its output in ${NEBIM_LOG:-/tmp/nebim-stub.log}.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
if ! pg_lsclusters -h | grep -q online; then
  pg_lsclusters -h | grep -q . || pg_createcluster 15 main
  pg_ctlcluster "$(pg_lsclusters -h | awk 'NR==1{print $1}')" main start
fi
for i in $(seq 30); do su postgres -c "psql -qAtc 'select 1'" >/dev/null 2>&1 && break; sleep 1; done
su postgres -c "psql -q -v ON_ERROR_STOP=1" <<SQL
do \$\$ begin if not exists (select from pg_roles where rolname = 'nebim') then create role nebim login password 'nebim'; end if; end \$\$;
drop database if exists nebim with (force);
create database nebim owner nebim encoding 'UTF8' template template0;
SQL
cat "$here/nebim.sql" "$here/nebim-sample.sql" | PGPASSWORD=nebim psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U nebim -d nebim
pkill -f NebimSqlStub.dll || true
dotnet build -v q -nologo -o "$here/bin/out" "$here/NebimSqlStub.vbproj" >/dev/null
nohup dotnet "$here/bin/out/NebimSqlStub.dll" "${NEBIM_PORT:-1433}" "$here/nebim.sql" >"${NEBIM_LOG:-/tmp/nebim-stub.log}" 2>&1 &
for i in $(seq 30); do (echo >/dev/tcp/127.0.0.1/"${NEBIM_PORT:-1433}") 2>/dev/null && exit 0; sleep 1; done
echo "SQL Server stand-in did not start" >&2; exit 1
