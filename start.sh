#!/bin/sh
# Builds the site and serves it on http://127.0.0.1:8080/ : nginx in front of Debian's
# mono-fastcgi-server4, both on 127.0.0.1. Run again to restart.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v q
[ -f src/App_Data/ydh0409.db ] || sqlite3 src/App_Data/ydh0409.db < src/App_Data/ydh0409.sql
mkdir -p run
[ -f run/nginx.pid ] && kill "$(cat run/nginx.pid)" 2>/dev/null || true
[ -f run/fastcgi.pid ] && kill "$(cat run/fastcgi.pid)" 2>/dev/null || true
sleep 1
# stubs/ on PATH: Mono compiles the pages' markup with stubs/vbnc.
PATH="$PWD/stubs:$PATH" MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" \
  /socket=tcp:127.0.0.1:9000 > run/fastcgi.log 2>&1 &
echo $! > run/fastcgi.pid
nginx -p "$PWD/" -c nginx.conf
for i in $(seq 1 60); do
  curl -s -o /dev/null -f http://127.0.0.1:8080/Login.aspx && { echo "serving http://127.0.0.1:8080/"; exit 0; }
  sleep 2
done
echo "the site did not answer; see run/fastcgi.log" >&2; exit 1
