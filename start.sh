#!/usr/bin/env bash
# Builds DalriLix, starts its services (services.sh), loads a few rows of demo data, lays out the
# working folder with the settings and runs the program under Mono on the current DISPLAY.
set -e
here=$(cd "$(dirname "$0")" && pwd)
dotnet build "$here/DalriLix.sln" -c Release -nologo -v q
source "$here/services.sh"
for db in 'C:\FP\dbf\' 'C:\FP\dbf01\' 'C:\FP\dbf02\'; do psql_ -d "$db" -f "$here/DalriLix/db/demo.sql"; done
# The program's c:\ paths: MONO_IOMAP=all finds them as ./c:/... under the working folder.
rm -rf "$here/run" && mkdir -p "$here/run/c:" && cp -r "$here/DalriLix/settings/." "$here/run/c:/"
cd "$here/run"
MONO_IOMAP=all LANG=ca_ES.UTF-8 LC_NUMERIC=C exec mono "$here/DalriLix/src/bin/Release/net48/DalriLix.exe"
