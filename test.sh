#!/usr/bin/env bash
# Builds the site, starts it (start.sh) on a fresh database, runs the tests against it, stops it.
# A database already there is kept as src/App_Data/examquestions.db.bak.
set -e
cd "$(dirname "$0")"
[ ! -f src/App_Data/examquestions.db ] || mv src/App_Data/examquestions.db src/App_Data/examquestions.db.bak
mkdir -p .run
setsid ./start.sh > .run/site.log 2>&1 &
site=$!
trap 'kill -- -$site 2>/dev/null' EXIT
for i in $(seq 120); do curl -sf -o /dev/null http://127.0.0.1:8080/Login.aspx && break; sleep 1; done
dotnet test tests -nologo
