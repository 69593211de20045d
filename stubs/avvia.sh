#!/bin/bash
# Starts the program with the stand-ins of stubs/: builds it, starts the database stand-in and runs
# it under Mono in the current X display (LANG=it_IT.UTF-8, MONO_IOMAP=all, NotePad on PATH).
set -e
cd "$(dirname "$0")/.."
dotnet build src/WindowsApplication1.vbproj -nologo -v q
[ -S "${DALVOTOR_DB:-/tmp/dalvotor-db}/mariadb.sock" ] || bash stubs/database.sh
export LANG=it_IT.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
cd src/bin/Debug/net48
exec mono WindowsApplication1.exe
