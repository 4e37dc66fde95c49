#!/usr/bin/env bash
# A stand-in for Microsoft SQL Server, for this project's development and tests: starts PostgreSQL
# and the TDS stand-in in front of it. Run as root; running it again is harmless.
# Usage: start.sh [stand-in options, e.g. --port 1433 --fresh]
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
port=1433
args=("$@")
for ((i = 0; i < ${#args[@]}; i++)); do
    [[ ${args[i]} == --port ]] && port=${args[i + 1]}
done
log=/tmp/sqlserver-standin-$port.log

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }

pg_ctlcluster 15 main start >/dev/null 2>&1 || pg_lsclusters -h | grep -q '^15 *main .*online' \
    || { echo "PostgreSQL 15 main did not start" >&2; exit 1; }
for _ in $(seq 1 30); do pg_isready -q -h 127.0.0.1 -p 5432 && break; sleep 1; done
cd /tmp
su postgres -c "psql -q -v ON_ERROR_STOP=1 -c \"DO \\\$\\\$ BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'sqlstandin') THEN CREATE ROLE sqlstandin LOGIN SUPERUSER PASSWORD 'sqlstandin'; END IF; END \\\$\\\$\""

if listening; then
    echo "SQL Server stand-in already listening on 127.0.0.1:$port"
    exit 0
fi
cd "$here"
dotnet build -c Release -nologo -v q -clp:ErrorsOnly >/tmp/sqlserver-standin-build.log 2>&1 \
    || { cat /tmp/sqlserver-standin-build.log >&2; exit 1; }
nohup dotnet bin/Release/net10.0/SqlServer.dll --script "$here/../../src/DyePro.sql" "$@" >"$log" 2>&1 &
for _ in $(seq 1 120); do
    if listening; then
        echo "SQL Server stand-in listening on 127.0.0.1:$port (log $log)"
        exit 0
    fi
    kill -0 $! 2>/dev/null || break
    sleep 0.5
done
echo "SQL Server stand-in did not start; see $log" >&2
cat "$log" >&2
exit 1
