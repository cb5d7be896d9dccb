#!/usr/bin/env bash
# Builds everything, starts the stand-ins that DALLAZO needs (SQL Server on 127.0.0.1:14330 with
# the DosiCon and IRIS catalogs, the dosimetry service on 127.0.0.1:8088) and then DALLAZO.
set -e
cd "$(dirname "$0")"
dotnet build DALLAZO.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
data=bin/data
mkdir -p "$data"
sql=stubs/SqlServer/bin/Debug/net48/SqlServer.exe
svc=stubs/DosiConService/bin/Debug/net48/DosiConService.exe
[ -f "$data/DosiCon.db" ] || mono "$sql" --create "$data" DosiCon NormeNia/src/DosiCon.sql
[ -f "$data/IRIS.db" ] || mono "$sql" --create "$data" IRIS DALLAZO/src/IRIS.sql
[ -f "$data/DosiCon.xml" ] || cp stubs/DosiConService/DosiCon.xml "$data/"
mono "$sql" 14330 "$data" & sqlpid=$!
mono "$svc" 8088 "$data/DosiCon.xml" & svcpid=$!
trap 'kill $sqlpid $svcpid 2>/dev/null' EXIT
sleep 2
# GetSettings lower-cases the program's folder: where this path has capitals, run from a lower-case copy.
run="$PWD/bin/dallazo"
if [ "$run" != "${run,,}" ]; then mkdir -p /tmp/dallazo-$(id -u); cp -ru "$run"/. /tmp/dallazo-$(id -u)/; run=/tmp/dallazo-$(id -u); fi
if [ -n "${DISPLAY:-}" ]; then mono "$run/DALLAZO.exe" "$@"; else xvfb-run -a mono "$run/DALLAZO.exe" "$@"; fi
