#!/usr/bin/env bash
# Builds and starts the site in the background (start.sh), loads the tests' rows, runs the
# tests in tests/ against the served page, and stops the site. Fails when a test fails.
set -e
cd "$(dirname "$0")"
setsid bash start.sh > /tmp/lp-start.log 2>&1 &
site=$!
trap 'kill -- -$site 2>/dev/null' EXIT
until curl -sf -o /dev/null http://127.0.0.1:8080/LP_PendingProcedureSearch.aspx; do
    kill -0 $site 2>/dev/null || { cat /tmp/lp-start.log; exit 1; }
    sleep 2
done
PGPASSWORD=labportal psql -q -h 127.0.0.1 -U labportal -d labportal -f tests/data.sql
dotnet test tests/Tests.vbproj
