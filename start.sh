#!/usr/bin/env bash
# Builds the site and serves it on http://127.0.0.1:${PORT:-8080}/ through fastcgi-mono-server4 behind nginx,
# in the foreground; stops both when it ends.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-$((PORT + 1000))}
dotnet build src/HICPIT2.vbproj -nologo -v q
run=$(mktemp -d)
mkdir "$run/tmp"
sed -e "s#FCGI_PORT#$FCGI_PORT#; s#PORT#$PORT#; s#ROOT#$PWD/src#" nginx.conf > "$run/nginx.conf"
fastcgi-mono-server4 --applications=/:"$PWD/src" --socket=tcp:127.0.0.1:$FCGI_PORT &
mono=$!
trap 'kill $mono $nginx 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
nginx -p "$run" -c "$run/nginx.conf" &
nginx=$!
echo "Serving http://127.0.0.1:$PORT/"
wait -n
