#!/bin/bash
# Starts CheckSOLVOLIN under Mono: builds it when a source is newer than the program, creates the two
# databases in $HOME/CheckSOLVOLIN from src/Database/*.sql when they are absent, and puts stubs/ on PATH.
set -e
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/src/bin/Debug/net48/CheckSOLVOLIN.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here/src" "$here/stubs" -newer "$exe" \( -name '*.vb' -o -name '*.resx' -o -name '*.vbproj' \) -not -path '*/obj/*' | head -1)" ]; then
    dotnet build "$here/src/CheckSOLVOLIN.vbproj" -nologo -v q
fi
dir="$HOME/CheckSOLVOLIN"
mkdir -p "$dir"
for db in crdata01 CRconfig01; do
    [ -f "$dir/$db.mdb" ] || sqlite3 "$dir/$db.mdb" < "$here/src/Database/$db.sql"
done
export PATH="$here/stubs:$PATH"
exec mono "$exe" "$@"
