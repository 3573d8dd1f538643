#!/bin/bash
# Starts the book search: the stand-in database, fastcgi-mono-server4 with the pages, and nginx in front of it.
# Build first (dotnet build tests). Safe to run twice.
set -e
here=$(cd "$(dirname "$0")" && pwd)
site=$(dirname "$here")
run=/tmp/websamp0507
bash "$here/../../stubs/oracle-server.sh"
mkdir -p $run
if ! pgrep -f "fastcgi-mono-server4.exe.*tcp:127.0.0.1:9507" >/dev/null; then
    MONO_IOMAP=all setsid fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:9507 \
        > $run/fastcgi.log 2>&1 < /dev/null &
fi
for i in $(seq 30); do (echo > /dev/tcp/127.0.0.1/9507) 2>/dev/null && break; sleep 1; done
sed "s|@SITE@|$site|" "$here/nginx.conf" > $run/nginx.conf
if [ -f $run/nginx.pid ] && kill -0 "$(cat $run/nginx.pid)" 2>/dev/null; then
    nginx -p $run/ -c $run/nginx.conf -s reload
else
    nginx -p $run/ -c $run/nginx.conf
fi
echo "Book search: http://127.0.0.1:8507/WebSamp0507.aspx"
