#!/usr/bin/env bash
# Builds Calronia and serves it at http://127.0.0.1:8080/Coinlist.aspx until stopped (Ctrl-C).
# The database src/App_Data/Coins.db is made from the schema when missing; FRESH=1 makes it anew.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
dotnet build "$root/src/Calronia.vbproj" -nologo -v q
db=$root/src/App_Data/Coins.db
if [ -n "${FRESH:-}" ]; then rm -f "$db"; fi
[ -f "$db" ] || sqlite3 "$db" < "$root/src/App_Data/schema.sql"
run=$(mktemp -d)
ln -s "$root/src" "$run/site"
trap 'exit' INT TERM
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 &
nginx -p "$run" -c "$root/nginx.conf" -g 'daemon off;' &
echo "Calronia is served at http://127.0.0.1:8080/Coinlist.aspx (Ctrl-C stops it)"
wait
