#!/usr/bin/env bash
# Builds the site, starts it on loopback with a fresh database, runs the tests against it, and
# stops the site again.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
rm -f "$root"/src/App_Data/recipe.db*
log=$(mktemp)
"$root/start.sh" > "$log" 2>&1 &
site=$!
trap 'kill $site 2>/dev/null; wait $site 2>/dev/null || true' EXIT
until curl -sf -o /dev/null http://127.0.0.1:8080/RSS.aspx; do
    kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
    sleep 1
done
dotnet test "$root/tests" --logger "console;verbosity=normal"
