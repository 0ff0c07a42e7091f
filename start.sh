#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:8080/ (nginx in front of fastcgi-mono-server4)
# until Ctrl-C. Installs the Debian packages it lacks and makes the database when it is missing.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
need=()
for package in mono-devel mono-fastcgi-server4 libmono-sqlite4.0-cil nginx sqlite3 libgdiplus; do
    dpkg -s "$package" >/dev/null 2>&1 || need+=("$package")
done
if [ ${#need[@]} -gt 0 ]; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${need[@]}"
fi
dotnet build "$root/src/mybaconrecipe.vbproj" -nologo -v q
[ -f "$root/src/App_Data/recipe.db" ] || cat "$root"/src/App_Data/*.sql | sqlite3 "$root/src/App_Data/recipe.db" >/dev/null
mkdir -p "$root/src/Image"
run=$(mktemp -d)
chmod 755 "$run"
sed -e "s|@RUN@|$run|g" -e "s|@SITE@|$root/src|g" "$root/nginx.conf" > "$run/nginx.conf"
export PATH="$root/stubs:$PATH"
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9001 &
fastcgi=$!
nginx -c "$run/nginx.conf" -p "$run" -g 'daemon off;' &
web=$!
trap 'kill $web $fastcgi 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
echo "mybaconrecipe at http://127.0.0.1:8080/"
wait
