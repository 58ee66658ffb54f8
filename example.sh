#!/usr/bin/env bash
# Runs each library's short example under Mono (after ./build.sh --no-test); 002's window closes
# itself after a few seconds.
set -euo pipefail
cd "$(dirname "$0")"
mono 001_DevExpressDashboardCommon/example/bin/Debug/DashboardCommonExample.exe
xvfb-run -a mono 002_DevExpressDashboardWin/example/bin/Debug/DashboardWinExample.exe --auto
