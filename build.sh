#!/usr/bin/env bash
# Build and test: builds every project (.NET SDK, net48) and the sign-in stand-in, then runs every
# test project under Mono on an Xvfb display, with the SQL Server stand-in on a fresh database.
# Exits non-zero when a build step or a test fails.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build eDIS.sln -nologo -v q -clp:ErrorsOnly
dotnet build stubs/SqlServer/SqlServer.csproj -nologo -v q -clp:ErrorsOnly
for out in 003_eDISV3/src/bin/Debug 003_eDISV3/tests/bin/Debug; do
  gcc -shared -fPIC -O2 -o "$out/libadvapi32.so" stubs/advapi32/advapi32.c
  cp stubs/advapi32/accounts.txt "$out/"
  mkdir -p "$out/C:/PRINT"
done
# The label printer stand-in, where Mono runs the code's C:\PRINT\PRINT.BAT (stubs/LabelPrinter).
if ! cmp -s stubs/LabelPrinter/PRINT.BAT /PRINT/PRINT.BAT; then
  { mkdir -p /PRINT && install -m 755 stubs/LabelPrinter/PRINT.BAT /PRINT/PRINT.BAT.$$ &&
    mv /PRINT/PRINT.BAT.$$ /PRINT/PRINT.BAT; } || echo "build.sh: /PRINT is not writable: no label printer" >&2
fi
# The release notes of About, where MONO_IOMAP=all maps the code's share path
# \\fileserver.example\info$\IT\Public\MES-EPIS\eDISV3\Update.docx (from the root).
notes='/fileserver.example/info$/IT/Public/MES-EPIS/eDISV3'
if ! cmp -s 003_eDISV3/docs/Update.docx "$notes/Update.docx"; then
  { mkdir -p "$notes" && cp 003_eDISV3/docs/Update.docx "$notes/"; } || echo "build.sh: $notes is not writable: no release notes" >&2
fi
[ "${1:-}" = "--no-test" ] && exit 0

runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
run=$(mktemp -d)
dotnet stubs/SqlServer/bin/SqlServer.dll --port "${EDIS_SQL_PORT:-1433}" --db "$run/test.db" --user edis --password edis \
  --database eDISV3 --schema 003_eDISV3/db/schema.sql > "$run/sql.log" 2>&1 &
sql=$!
trap 'kill $sql 2>/dev/null; rm -rf "$run"' EXIT
for _ in $(seq 100); do grep -q listening "$run/sql.log" && break; sleep 0.2; done
grep -q listening "$run/sql.log" || { cat "$run/sql.log"; exit 1; }
# One Xvfb display for the run; it picks a free display number itself. -noreset: a server that resets when its
# last client leaves refused the program's first connection, made just after such a client had left.
Xvfb -displayfd 3 -screen 0 1920x1080x24 -nolisten tcp -noreset 3> "$run/display" 2> "$run/xvfb.log" &
xvfb=$!
trap 'kill $sql $xvfb 2>/dev/null; rm -rf "$run"' EXIT
for _ in $(seq 100); do [ -s "$run/display" ] && break; sleep 0.1; done
export DISPLAY=":$(cat "$run/display")"
# Each test project runs in a process of its own, so one's windows and dialogs don't meet another's.
# Home and temp folders are the run's own: the tests' temp files have fixed names, and a parallel run
# (EDIS_SQL_PORT) would otherwise overwrite or delete them.
status=0
for tests in 003_eDISV3/tests/bin/Debug/eDISV3.Tests.dll \
             001_DevExpressDashboardCommon/tests/bin/Debug/DevExpress.DashboardCommon.Tests.dll \
             002_DevExpressDashboardWin/tests/bin/Debug/DevExpress.DashboardWin.Tests.dll; do
  HOME="$run/home" TMPDIR="$run" MONO_IOMAP=all mono "$runner" "$tests" \
    -noappdomain -parallel none || status=1
done
exit $status
