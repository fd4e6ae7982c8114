#!/usr/bin/env bash
# Builds Calronia, serves it on a fresh database, runs the tests against it, and stops the site.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
log=$(mktemp)
FRESH=1 "$root/serve.sh" > "$log" 2>&1 &
site=$!
trap 'status=$?; kill $site 2>/dev/null; wait $site 2>/dev/null || true; rm -f "$log"; exit $status' EXIT
for _ in $(seq 120); do
    curl -s -o /dev/null http://127.0.0.1:8080/Login.aspx && break
    kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
    sleep 1
done
dotnet test "$root/tests" -nologo || { tail -n 50 "$log"; exit 1; }
