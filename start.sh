#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:8080/ until stopped: fastcgi-mono-server4 on
# 127.0.0.1:9001 behind nginx. Creates the database from its schema when it is missing.
set -e
cd "$(dirname "$0")"
dotnet build src/examquestions.vbproj -nologo -v q
[ -f src/App_Data/examquestions.db ] || sqlite3 src/App_Data/examquestions.db < src/App_Data/schema.sql
mkdir -p .run
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9001 > .run/mono.log 2>&1 &
trap 'kill $!' EXIT
nginx -p "$PWD/" -c nginx.conf
