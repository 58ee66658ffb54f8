#!/usr/bin/env bash
# Runs each library's short example under Mono (after ./build.sh --no-test).
set -euo pipefail
cd "$(dirname "$0")"
mono 001_DevExpressDashboardCommon/example/bin/Debug/DashboardCommonExample.exe
