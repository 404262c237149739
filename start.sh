#!/bin/bash
# Builds the page and serves it on 127.0.0.1:$PORT (default 8080): Mono's FastCGI server
# behind nginx. SITE may name another copy of src/. Ctrl-C stops both servers.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
SITE=$(realpath "${SITE:-src}")
RUN=$(mktemp -d)
dotnet build src -nologo -v q
mkdir -p "$SITE/App_Data"
[ -f "$SITE/App_Data/BraveVex.db" ] || sqlite3 "$SITE/App_Data/BraveVex.db" < lib/DB/BraveVex/DAT/BRAVEVEX.sql
sed "s#RUN#$RUN#g; s#SITE#$SITE#; s#FCGI#$((PORT + 1))#; s#PORT#$PORT#" nginx.conf > "$RUN/nginx.conf"
trap 'exit' INT TERM
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$RUN"' EXIT
fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:$((PORT + 1)) &
nginx -p "$RUN" -c "$RUN/nginx.conf" &
echo "Open http://127.0.0.1:$PORT/SignIn.axd?user=王小明&year=2026&month=2&mod=1"
wait
