#!/usr/bin/env bash
# Starts eDISV3 with its stand-ins: the SQL Server stand-in on a database of its own (.run/edis.db,
# made from 003_eDISV3/db/schema.sql at the first start), then the program under Mono on $DISPLAY,
# or on a new Xvfb display (xvfb-run) when none is set. The stand-in stops when the program ends.
set -euo pipefail
cd "$(dirname "$0")"
./build.sh --no-test
mkdir -p .run
dotnet stubs/SqlServer/bin/SqlServer.dll --port 1433 --db .run/edis.db --user edis --password edis \
  --database eDISV3 --schema 003_eDISV3/db/schema.sql > .run/sql.log 2>&1 &
sql=$!
trap 'kill $sql 2>/dev/null' EXIT
for _ in $(seq 100); do grep -q listening .run/sql.log && break; sleep 0.2; done
cd 003_eDISV3/src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono eDISV3.exe
else
  MONO_IOMAP=all xvfb-run -a -s "-screen 0 1920x1080x24" mono eDISV3.exe
fi
