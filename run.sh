#!/usr/bin/env bash
# Builds src/ and serves it on http://127.0.0.1:${PORT:-8080}/RequestDetailsInfo.aspx with
# fastcgi-mono-server4 behind nginx; both stop when this script ends.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
dotnet build src/App.vbproj -nologo -v q
tmp=$(mktemp -d) && chmod 755 "$tmp"
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$tmp"' EXIT
trap 'exit 0' INT TERM
sed -e "s|@PORT@|$PORT|" -e "s|@TMP@|$tmp|g" -e "s|@ROOT@|$PWD/src|" nginx.conf > "$tmp/nginx.conf"
(umask 000; MONO_IOMAP=all exec fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=unix:"$tmp/mono.sock") &
nginx -c "$tmp/nginx.conf" &
echo "Serving http://127.0.0.1:$PORT/RequestDetailsInfo.aspx"
wait -n
