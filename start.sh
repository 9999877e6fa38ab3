#!/bin/bash
# Builds the site, creates its database when missing and starts it in the background on PORT (8080);
# `bash start.sh stop` stops it.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
mkdir -p .run
[ -f .run/fastcgi.pid ] && kill "$(cat .run/fastcgi.pid)" 2>/dev/null || true
[ -f .run/nginx.pid ] && kill "$(cat .run/nginx.pid)" 2>/dev/null || true
rm -f .run/*.pid
[ "$1" = stop ] && exit 0
dotnet build src/App.vbproj -nologo -v q
[ -f src/App_Data/Stock.db ] || sqlite3 src/App_Data/Stock.db < src/App_Data/Stock.sql
PATH="$PWD/stubs:$PATH" MONO_IOMAP=all setsid fastcgi-mono-server4 /applications=/:"$PWD/src" \
  /socket=tcp:127.0.0.1:$((PORT + 1)) >.run/fastcgi.log 2>&1 </dev/null &
echo $! >.run/fastcgi.pid
sed "s/FCGI_PORT/$((PORT + 1))/; s/PORT/$PORT/" stubs/nginx.conf >.run/nginx.conf
nginx -p "$PWD/" -c .run/nginx.conf
url=http://127.0.0.1:$PORT/Indent/StockItemReport.aspx
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 1; done
echo "$url"
